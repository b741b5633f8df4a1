// Stand-in for the calendar script that the page's markup calls (NewCal): it hands on to
// jQuery UI's datepicker, which writes the date as dd/mm/yyyy and opens on each later focus.
function NewCal(id, format) {
    var box = $('#' + id);
    if (!box.hasClass('hasDatepicker')) {
        box.datepicker({ dateFormat: 'dd/mm/yy' }).datepicker('show');
    }
}
