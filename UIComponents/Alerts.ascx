<%@ Control Language="C#" %>
<div id="divAlert" style="display: none; position: fixed; bottom: 12px; right: 12px; z-index: 1000; padding: 8px 12px; border: 1px solid #999; background: #fffbe6;">
    <b id="lblAlertKind"></b>: <span id="lblAlertText"></span>
    <a href="#" onclick="$('#divAlert').hide(); return false;">[x]</a>
</div>
<script type="text/javascript">
    // Shows a message of the given kind (Warning, Error, Info) in the alert box.
    function ShowError(kind, text) {
        $(function () {
            $('#lblAlertKind').text(kind);
            $('#lblAlertText').text(text);
            $('#divAlert').show();
        });
    }
</script>
