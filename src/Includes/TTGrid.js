// The grid's row entry. A grid with columns (data-cols, and data-ctls the controls that give their
// values) takes one row a click of the page's button btnAddTo<grid ID>: the row goes into the grid
// XML (<id>_GrdXml) and the row count (<id>_GridRecCnt), which are posted with the form, and into
// the grid's table at once. A disabled grid takes no row.

function FnGrdValue(id) {
    var el = document.getElementById(id + '_TEXT') || document.getElementById(id);
    if (!el) return '';
    if (el.type == 'checkbox') return el.checked ? 'Y' : 'N';
    return el.value;
}

function FnGrdAddRow(id) {
    var grd = document.getElementById(id), xml = document.getElementById(id + '_GrdXml');
    var cnt = document.getElementById(id + '_GridRecCnt'), tbl = document.getElementById(id + '_Table');
    if (!grd || grd.getAttribute('disabled') != null || /aspNetDisabled/.test(grd.className)) return;
    var cols = grd.getAttribute('data-cols').split(','), ctls = grd.getAttribute('data-ctls').split(',');
    var doc = xml.value ? new DOMParser().parseFromString(xml.value, 'text/xml') : document.implementation.createDocument('', 'GRID', null);
    var first = doc.documentElement.firstElementChild;
    var row = doc.createElement(first ? first.nodeName : 'ROW'), tr = tbl.insertRow(-1), i, val, el;
    for (i = 0; i < cols.length; i++) {
        val = FnGrdValue(ctls[i]);
        el = doc.createElement(cols[i]);
        el.textContent = val;
        row.appendChild(el);
        tr.insertCell(-1).textContent = val;
    }
    doc.documentElement.appendChild(row);
    xml.value = new XMLSerializer().serializeToString(doc);
    cnt.value = (parseInt(cnt.value, 10) || 0) + 1;
}

window.addEventListener('load', function () {
    var grds = document.querySelectorAll('[data-ctls]'), i, btn;
    for (i = 0; i < grds.length; i++) {
        btn = document.getElementById('btnAddTo' + grds[i].id);
        if (btn) btn.onclick = (function (id) { return function () { FnGrdAddRow(id); }; })(grds[i].id);
    }
});
