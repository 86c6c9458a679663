Option Strict On
Option Explicit On

Partial Public Class Radiology_RadiologyResultStudyStatus

End Class
