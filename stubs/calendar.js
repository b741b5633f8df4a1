// Stand-in for the calendar script that the page's markup calls (NewCal): it hands on to
// jQuery UI's datepicker, which writes the date as dd/mm/yyyy.
function NewCal(id, format) {
    $('#' + id).datepicker({ dateFormat: 'dd/mm/yy' }).datepicker('show');
}
