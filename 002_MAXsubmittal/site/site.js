// The scripts the pages call: openWindow (preview links), ShowObject (the wait boxes while a drawing is made),
// OpenMenu (the controller's standard features beside the question mark).
function openWindow(url, width, height, name) {
    window.open(url, name, 'width=' + width + ',height=' + height + ',resizable=yes,scrollbars=yes');
}
function ShowObject(id) {
    document.getElementById(id).style.display = 'block';
}
function OpenMenu(anchor) {
    var menu = document.getElementById('StandardOptionsMenu');
    var box = anchor.getBoundingClientRect();
    menu.style.left = (box.left + window.pageXOffset + 20) + 'px';
    menu.style.top = (box.top + window.pageYOffset) + 'px';
    menu.style.display = 'block';
    anchor.onmouseout = function () { menu.style.display = 'none'; };
}
