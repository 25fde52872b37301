// The uniform request list's own script. Handlers are bound to the document, so they keep working after the
// UpdatePanel's partial postbacks replace the page's elements.

// Page_Load puts the hidden dates back into the visible boxes, so a typed or picked date goes to its hidden field.
$(document).on('change input', '[id$=_txtFRMdate]', function () { $('[id$=_hidFrmDate]').val(this.value); });
$(document).on('change input', '[id$=_txtTOdate]', function () { $('[id$=_hidToDate]').val(this.value); });

// Fits the list's scrolling area to the window.
function resizeDiv() {
    var area = $('[id$=_divRpt]').parent();
    if (area.length) area.css('height', Math.max(150, $(window).height() - area.offset().top - 90) + 'px');
}
$(window).on('resize', resizeDiv);

// The summary tiles: each checks its hidden radio and runs the search again.
function searchBySummary(radio) {
    $('[id$=_' + radio + ']').prop('checked', true);
    $('[id$=_btnSearch]').click();
}
$(document).on('click', '.HrSUM', function () { searchBySummary('rdbHr'); });
$(document).on('click', '.HODSUM', function () { searchBySummary('rdbHod'); });
function tellClickedDivTot() { searchBySummary('rdbTotal'); }

// Opens the request for editing.
function EditUniformRequests(docNo) {
    window.location.href = 'UniformRequest.aspx?DocNo=' + encodeURIComponent(docNo);
}
