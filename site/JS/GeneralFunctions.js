// General functions shared by the site's pages.

// Today's date as dd/MM/yyyy (e.g. 16/12/2026), the text that the server reads back from a date box.
function TodayDate() {
    return $.datepicker.formatDate('dd/mm/yy', new Date());
}
