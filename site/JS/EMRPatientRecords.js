// Patient record functions shared by the site's pages.

// Takes the patient of a result row: the row's IP number (its hidden hdnipnum input) into the page's hiddenipno field.
function Load_Pat_Details(CurrentRow) {
    $('#hiddenipno').val($(CurrentRow).find('input[id*="hdnipnum"]').val());
}

// Attaches the date picker to From and To, as the page does when it loads.
function LoadCalendarControl() {
    $('#txtfrom, #txtto').datepicker({ dateFormat: 'dd/MM/yy' });
}
