// Client functions the screens' code-behind emits: toolbar, message box, navigation, OM tasks.
// A page posts back through __doPostBack('<id>','') of its hidden buttons.

function FnEl(id) { return document.getElementById(id); }

function FnPost(id) {
    if (FnEl(id)) __doPostBack(id, '');
}

// Toolbar: one button a letter the page allows. The access rights (HdnStrTag, e.g.
// "ALW_NEW,ALW_EDT") give the letters, an enquiry window (screen type EV) only reads, and the
// current mode (ToolTxt) decides which buttons are enabled. A click sets ToolTxt and posts
// btnToolHidden (G, H and U post btnGHUHidden where the page has it).
var objTB = {
    Captions: { N: 'Add', M: 'Modify', D: 'Delete', V: 'View', G: 'Get draft', H: 'History', U: 'Unauthorised',
        F: 'Draft', C: 'Confirm', A: 'Approve', R: 'Reject', L: 'Clear', Z: 'Cancel' },
    Rights: { ALW_NEW: 'NFGCL', ALW_EDT: 'MDCL', ALW_SRH: 'V', ALW_HIS: 'H', ALW_VRF: 'UAR' },
    Letters: '',

    Build: function (t) {
        var i, c, b, acr = FnEl('HdnStrTag') ? FnEl('HdnStrTag').value.split(',') : [];
        var bar = FnEl('TTToolbar');
        this.Letters = 'Z';
        for (i = 0; i < acr.length; i++) this.Letters += this.Rights[acr[i].replace(/^\s+|\s+$/g, '')] || '';
        if (t == 'EV') this.Letters = this.Letters.replace(/[^VHZ]/g, '');
        if (!bar) {
            bar = document.createElement('div');
            bar.id = 'TTToolbar';
            document.forms[0].insertBefore(bar, document.forms[0].firstChild);
        }
        bar.innerHTML = '';
        for (c in this.Captions) {
            if (this.Letters.indexOf(c) < 0) continue;
            b = document.createElement('input');
            b.type = 'button';
            b.id = 'TB_' + c;
            b.value = this.Captions[c];
            b.onclick = (function (l) { return function () { objTB.Click(l); }; })(c);
            bar.appendChild(b);
        }
    },

    // Enables the buttons of the current mode: editing (N, M, G, F, C) saves, clears or cancels;
    // a delete is confirmed or cancelled; a pending record is approved or rejected; otherwise a
    // record is opened. A record the OM locked (HDNDisableAll "Y") can only be left.
    fnChangeTBBtn: function (t) {
        var c, b, on, mode = FnEl('ToolTxt') ? FnEl('ToolTxt').value : '';
        if ('NMGFC'.indexOf(mode) >= 0 && mode != '') on = 'CFLZ';
        else if (mode == 'D') on = 'CZ';
        else if (mode == 'U') on = 'ARZ';
        else on = 'NMDVGHUZ';
        if (FnEl('HDNDisableAll') && FnEl('HDNDisableAll').value == 'Y') on = 'Z';
        for (c in this.Captions) {
            b = FnEl('TB_' + c);
            if (b) b.disabled = on.indexOf(c) < 0;
        }
    },

    Click: function (c) {
        if (FnEl('PrevToolTxt')) FnEl('PrevToolTxt').value = FnEl('ToolTxt').value;
        FnEl('ToolTxt').value = c;
        fnOnProcessStart();
        FnPost('GHU'.indexOf(c) >= 0 && FnEl('btnGHUHidden') ? 'btnGHUHidden' : 'btnToolHidden');
    }
};

// Shows the MSGVALUE texts of an ERRMSG xml. A yes/no question posts its answer (Y or N) in
// HdnErrMsgvalue, an ok box posts ''; both through btnHdnErrMsg.
function FnDispMsg(xml, a, b, btnType, title, modal, defFocus, defEvent, extra) {
    var i, txt = [], doc = new DOMParser().parseFromString(xml, 'text/xml');
    var vals = doc.getElementsByTagName('MSGVALUE');
    for (i = 0; i < vals.length; i++) txt.push(vals[i].textContent);
    if (extra) txt.push(extra);
    var ans = '';
    if (btnType == 'yesno') ans = window.confirm(txt.join('\n')) ? 'Y' : 'N';
    else window.alert(txt.join('\n'));
    if (FnEl('HdnErrMsgvalue')) FnEl('HdnErrMsgvalue').value = ans;
    FnPost('btnHdnErrMsg');
}

// After a toolbar action that succeeded: the toolbar of the screen type again.
function FnAfterTBaction(t) {
    objTB.Build(t);
    objTB.fnChangeTBBtn(t);
}

// Leaves the screen for the given address (menu, parent screen or sign-in).
function FnLinkUp(url) {
    window.top.location.href = url;
}

function FnSessionEnded() {
    window.alert('The session has ended. Please sign in again.');
    FnLinkUp('/UI_login.aspx');
}

// Opens a child screen in a window of its own.
function FnOpenWindow(url, name) {
    window.open(url, name || '_blank');
}

// Runs the client task the OM named (a function of the page), if the page has it.
function FnExecuteTasks(name) {
    if (typeof window[name] == 'function') window[name]();
}

// Sets a control as the OM's task table says: each flag 'y' or 'n', '' leaves it as it is.
function FnTaskGroupsProp(id, enable, visible, readonly, rowhide, clear) {
    var el = FnEl(id), row;
    if (!el) return;
    if (enable) el.disabled = enable == 'n';
    if (visible) el.style.display = visible == 'n' ? 'none' : '';
    if (readonly) el.readOnly = readonly == 'y';
    if (rowhide) {
        for (row = el; row && row.tagName != 'TR'; row = row.parentNode);
        if (row) row.style.display = rowhide == 'y' ? 'none' : '';
    }
    if (clear == 'y') el.value = '';
}

// Fires a field's change event from script (e.g. on load): its own change handler, the postback.
function fnOMCall(el, e) {
    if (el && el.onchange) el.onchange(e);
}

// Busy indicator while a request runs.
function fnOnProcessStart() { document.body.style.cursor = 'wait'; }
function fnOnProcessEnd() { document.body.style.cursor = ''; }

// Business options control: focus on its first field, show its pending appropriations.
function FnAppropriate(a, id) {
    var f = FnEl(id) && FnEl(id).getElementsByTagName('input');
    for (var i = 0; f && i < f.length; i++) if (f[i].type != 'hidden') { f[i].focus(); break; }
}
function FnShowPendingDet(id) {
    if (FnEl(id + '_Pending')) FnEl(id + '_Pending').style.display = '';
}
// Its Add: the entry's currency, amount and option become one more row of its XML (posted) and its grid.
function FnBusnOptAdd(id) {
    var hdn = FnEl(id + '_XML'), amt = FnEl(id + '_TxnAmount'), cols = ['CyID', 'TxnAmount', 'Option'];
    if (amt.value.trim() == '' || isNaN(amt.value)) { amt.focus(); return; }
    var doc = new DOMParser().parseFromString(hdn.value || '<BusnOptions/>', 'text/xml');
    var row = doc.documentElement.appendChild(doc.createElement('Table'));
    var tr = FnEl(id + '_Grid').insertRow(FnEl(id + '_Entry').rowIndex);
    cols.forEach(function (c) {
        row.appendChild(doc.createElement(c)).textContent = tr.insertCell(-1).textContent = FnEl(id + '_' + c).value.trim();
    });
    hdn.value = new XMLSerializer().serializeToString(doc);
    amt.value = '';
}

// The toolbar is there from the first load of a screen.
window.addEventListener('load', function () {
    if (FnEl('ToolTxt') && !FnEl('TTToolbar')) FnAfterTBaction(FnEl('HdnScrType') ? FnEl('HdnScrType').value : '');
});
