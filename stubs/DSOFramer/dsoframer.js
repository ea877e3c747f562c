// Stand-in for the DSOFramer Office framer control (dsoframer.ocx), the ActiveX control that holds
// a Word document in the page. Nothing here runs Word: DSOFramer(id) makes the element a framer
// whose document is a file the user picks (or the one opened from a URL), with the methods the
// pages' scripts call; HttpPost sends the multipart form the control sends. Served as
// ~/DSOFramer/dsoframer.js through a link in the site root.
var dsoSaved = {};
function DSOFramer(id) {
    var el = document.getElementById(id);
    if (!el || el.HttpPost) return el;
    var doc = null, form = null;
    el.innerHTML = '<div style="display:none;padding:6px"><b></b> <a target="_blank">查看文档</a><br />选择文档：<input type="file" /></div>';
    var box = el.firstChild, title = box.firstChild, link = box.childNodes[2], pick = box.lastChild;
    function show() {
        box.style.display = doc ? '' : 'none';
        title.textContent = doc ? doc.name : '';
        link.style.display = doc && doc.url ? '' : 'none';
        if (doc && doc.url) link.href = doc.url;
    }
    // The document's bytes: the picked file, or what the opened URL answers.
    function data(d) {
        if (d.file) return d.file;
        var x = new XMLHttpRequest();
        x.open('GET', d.url, false);
        x.overrideMimeType('text/plain; charset=x-user-defined');
        x.send();
        var s = x.responseText, a = new Uint8Array(s.length);
        for (var i = 0; i < s.length; i++) a[i] = s.charCodeAt(i) & 255;
        return new Blob([a]);
    }
    pick.onchange = function () { if (doc && pick.files.length) { doc = { name: pick.files[0].name, file: pick.files[0] }; show(); } };
    el.CreateNew = function (progId) { doc = { name: 'Document.doc', file: new Blob([]) }; pick.value = ''; show(); };
    el.Open = function (url) { doc = { name: 'Document.doc', url: url }; pick.value = ''; show(); };
    el.Save = function (path) { if (doc) dsoSaved[path] = { name: doc.name, file: data(doc) }; };
    el.Close = function () { doc = null; pick.value = ''; show(); };
    el.HttpInit = function () { form = new FormData(); };
    el.HttpAddPostString = function (name, value) { form.append(name, value); };
    el.HttpAddPostCurrFile = function (name, fileName) { form.append(name, data(doc), fileName || doc.name); };
    el.HttpAddPostFile = function (name, path) { var f = dsoSaved[path]; form.append(name, f.file, f.name); };
    el.HttpPost = function (url) { var x = new XMLHttpRequest(); x.open('POST', url, false); x.send(form); return x.responseText; };
    return el;
}
