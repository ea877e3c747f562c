// Stand-in for SWFUpload, the Flash file uploader of ~/user/UpLoadFile.aspx (served there as
// ~/swfupload/swfupload.js through the site's swfupload link): the members the page's script
// calls. selectFile opens a hidden file input; startUpload posts the picked file with the post
// params as multipart form data (file field "Filedata", as the original) and hands the reply
// text to upload_success_handler, or the failure to upload_error_handler.
function SWFUpload(settings) {
    this.settings = settings;
    this.params = {};
    this.input = null;
}
SWFUpload.prototype = {
    call: function (name, a, b, c) { var h = this.settings[name]; if (h) h.call(this, a, b, c); },
    selectFile: function () {
        var o = this, i = this.input;
        if (!i) {
            i = this.input = document.createElement('input');
            i.type = 'file';
            i.style.display = 'none';
            i.onchange = function () { if (o.getFile()) o.call('file_queued_handler', o.getFile()); };
            document.body.appendChild(i);
        }
        i.click();
    },
    getFile: function () {
        var f = this.input && this.input.files[0];
        return f ? { name: f.name, size: f.size, type: f.type } : null;
    },
    addPostParam: function (name, value) { this.params[name] = value; },
    startUpload: function () {
        var o = this, f = this.input && this.input.files[0], form = new FormData(), x = new XMLHttpRequest();
        if (!f) return;
        for (var k in this.params) form.append(k, this.params[k]);
        form.append('Filedata', f, f.name);
        x.open('POST', this.settings.upload_url, true);
        x.onload = function () {
            if (x.status == 200) o.call('upload_success_handler', o.getFile(), x.responseText);
            else o.call('upload_error_handler', o.getFile(), -200, x.status + ' ' + x.statusText);
        };
        x.onerror = function () { o.call('upload_error_handler', o.getFile(), -220, 'IO Error'); };
        x.send(form);
    }
};
