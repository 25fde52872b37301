// Helpers the module's pages share.

// keypress handler that lets only digits (and control keys) into a box.
function NumbersOnly(e) {
    var code = e.which || e.keyCode;
    return code < 32 || (code >= 48 && code <= 57);
}

// Shows a message from the server at the top of the page; a click closes it.
function ShowError(title, message) {
    $(function () {
        var box = $('<div class="ErrorBox"><b></b> <span></span></div>');
        box.find('b').text(title);
        box.find('span').text(message);
        box.on('click', function () { box.remove(); }).appendTo('body');
    });
}
