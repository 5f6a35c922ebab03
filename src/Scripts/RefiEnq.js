// Fills the tabs that the refinance master's Fetch writes: each tab (a div of class tabbertab with a
// refiId attribute) asks /RefiEnq.ashx for the table its id names (FnRefiEligibleDetl: eligibility
// criteria, FnRefiAccDetails: account details) and shows it under its heading, or the refusal's text.
(function () {
    function fnFillTab(objTab) {
        var objReq = new XMLHttpRequest();
        objReq.open('GET', '/RefiEnq.ashx?fn=' + encodeURIComponent(objTab.id) + '&refiId=' + encodeURIComponent(objTab.getAttribute('refiId')), true);
        objReq.onload = function () {
            var objBody = document.createElement('div');
            if (objReq.status == 200) objBody.innerHTML = objReq.responseText;
            else objBody.appendChild(document.createTextNode(objReq.responseText));
            objTab.appendChild(objBody);
        };
        objReq.send();
    }

    function fnFillTabs() {
        var objDivs = document.getElementsByTagName('div');
        for (var i = 0; i < objDivs.length; i++) {
            if (objDivs[i].className == 'tabbertab' && objDivs[i].getAttribute('refiId') != null) fnFillTab(objDivs[i]);
        }
    }

    if (document.readyState == 'loading') document.addEventListener('DOMContentLoaded', fnFillTabs);
    else fnFillTabs();
})();
