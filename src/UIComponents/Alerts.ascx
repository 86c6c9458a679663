<%@ Control Language="VB" %>
<div id="divAlert" title="Close" style="display: none; position: fixed; top: 10px; right: 10px; z-index: 100; padding: 10px 20px; cursor: pointer; border: 1px solid #999; background: #fff;"></div>
<script type="text/javascript">
    // Shows the message to the user; type is Error, Warning or info. A click closes it.
    function ShowError(type, message) {
        $('#divAlert').css('color', type == 'Error' ? 'red' : type == 'Warning' ? '#b36b00' : 'green').text(type + ': ' + message).show()
            .off('click').on('click', function () { $(this).hide(); });
    }
</script>
