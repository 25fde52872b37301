// A small calendar by a date box: NewCal(id, 'ddmmyyyy') opens it for the box whose server ID is id; the picked
// day is written into the box as dd/mm/yyyy, and the box's change event fires.
function NewCal(id, format) {
    var box = $('[id$=_' + id + '], #' + id).first();
    var parts = /^(\d\d)\/(\d\d)\/(\d{4})$/.exec(box.val());
    var shown = parts ? new Date(+parts[3], parts[2] - 1, 1) : new Date();
    shown.setDate(1);
    $('.CalPopup').remove();
    var cal = $('<div class="CalPopup"></div>').css({ position: 'absolute', top: box.offset().top + box.outerHeight(), left: box.offset().left });
    var two = function (n) { return (n < 10 ? '0' : '') + n; };
    var draw = function () {
        var html = '<div><a class="CalPrev">&lt;</a> <span>' + shown.toLocaleString('en-GB', { month: 'long', year: 'numeric' }) +
            '</span> <a class="CalNext">&gt;</a></div><table><tr><th>Mo</th><th>Tu</th><th>We</th><th>Th</th><th>Fr</th><th>Sa</th><th>Su</th></tr><tr>';
        var blanks = (shown.getDay() + 6) % 7;
        var days = new Date(shown.getFullYear(), shown.getMonth() + 1, 0).getDate();
        for (var i = 0; i < blanks; i++) html += '<td></td>';
        for (var d = 1; d <= days; d++) {
            html += '<td><a class="CalDay">' + d + '</a></td>' + ((blanks + d) % 7 === 0 ? '</tr><tr>' : '');
        }
        cal.html(html + '</tr></table>');
    };
    cal.on('click', 'a', function (e) {
        e.stopPropagation();
        var a = $(this);
        if (a.hasClass('CalDay')) {
            box.val(two(+a.text()) + '/' + two(shown.getMonth() + 1) + '/' + shown.getFullYear()).trigger('change');
            cal.remove();
            return;
        }
        shown.setMonth(shown.getMonth() + (a.hasClass('CalNext') ? 1 : -1));
        draw();
    });
    draw();
    cal.appendTo('body');
    setTimeout(function () {
        $(document).one('click', function () { cal.remove(); });
    }, 0);
}
