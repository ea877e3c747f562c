// Client script of the DevExpress ASPx stand-in: one client object per control, named by its
// ClientInstanceName (else its ClientID), with the methods the pages' scripts call.
var dxAll = {};
function dxCreate(cls, id, name, p, ev) {
    var C = window['dxC' + cls] || dxCControl, old = dxAll[id];
    var o = new C(id, name, p, ev, old);
    dxAll[id] = o;
    window[name] = o;
    o.Raise('Init', {});
}
function dxExtend(C, B, m) { C.prototype = new B(); C.prototype.constructor = C; for (var k in m) C.prototype[k] = m[k]; return C; }
function dxEl(id) { return document.getElementById(id); }

function dxCControl(id, name, p, ev) { if (!id) return; this.name = name; this.id = id; this.p = p || {}; this.ev = ev || {}; }
dxCControl.prototype = {
    GetMainElement: function () { return dxEl(this.id); },
    Raise: function (n, e) { var h = this.ev[n]; if (typeof h == 'function') h(this, e); return e; },
    GetVisible: function () { var m = this.GetMainElement(); return !!m && m.style.display != 'none'; },
    SetVisible: function (v) { var m = this.GetMainElement(); if (m) m.style.display = v ? '' : 'none'; },
    GetEnabled: function () { return this.enabled !== false; },
    SetEnabled: function (v) { this.enabled = !!v; }
};

// Editors: value in the input <id>_I named by the UniqueID; validation; error text in <id>_ET.
var dxCEdit = dxExtend(function (id, name, p, ev) {
    dxCControl.call(this, id, name, p, ev);
    if (!id) return;
    var o = this, i = this.GetInputElement();
    this.isValid = true;
    if (i && i.addEventListener) {
        i.addEventListener('change', function () { o.OnChange(); });
        i.addEventListener('focus', function () { o.Raise('GotFocus', {}); });
        i.addEventListener('blur', function () { o.Raise('LostFocus', {}); });
        i.addEventListener('keyup', function (e) { o.Raise('KeyUp', { htmlEvent: e }); });
        i.addEventListener('keypress', function (e) { o.Raise('KeyPress', { htmlEvent: e }); });
    }
}, dxCControl, {
    GetInputElement: function () { return dxEl(this.id + '_I'); },
    GetValue: function () { var i = this.GetInputElement(); return i ? (i.value === '' ? null : i.value) : null; },
    SetValue: function (v) { var i = this.GetInputElement(); if (i) i.value = v == null ? '' : v; },
    GetText: function () { var i = this.GetInputElement(); return i ? i.value : ''; },
    SetText: function (t) { this.SetValue(t); },
    Focus: function () { var i = this.GetInputElement(); if (i && i.focus) i.focus(); },
    GetEnabled: function () { var i = this.GetInputElement(); return !!i && !i.disabled; },
    SetEnabled: function (v) { var i = this.GetInputElement(); if (i) i.disabled = !v; },
    OnChange: function () {
        this.Raise('ValueChanged', {}); this.Raise('TextChanged', {}); this.Raise('SelectedIndexChanged', {});
        if (this.p.onLeave) this.Validate();
    },
    GetIsValid: function () { return this.isValid; },
    SetIsValid: function (v) { this.isValid = !!v; this.UpdateError(); },
    GetErrorText: function () { return this.errorText || ''; },
    SetErrorText: function (t) { this.errorText = t; this.UpdateError(); },
    UpdateError: function () {
        var s = dxEl(this.id + '_ET');
        if (!s) return;
        s.innerHTML = '';
        s.appendChild(document.createTextNode(this.errorText || ''));
        s.style.display = this.isValid ? 'none' : 'inline';
    },
    Validate: function () {
        var v = this.GetValue(), s = v == null ? '' : String(v), p = this.p;
        var e = { value: v, isValid: true, errorText: p.errText };
        if (p.req && s === '') { e.isValid = false; e.errorText = p.reqText || p.errText; }
        else if (p.re && s !== '' && !new RegExp('^(?:' + p.re + ')$').test(s)) { e.isValid = false; e.errorText = p.reText || p.errText; }
        if (e.isValid) this.Raise('Validation', e); // the handlers read e.value, which the required check leaves null
        this.errorText = e.errorText;
        this.SetIsValid(e.isValid);
        return e.isValid;
    }
});

// List editors (combo box, list box, radio list): items from p.items = [[text, value], ...].
var dxCList = dxExtend(function (id, name, p, ev) { dxCEdit.call(this, id, name, p, ev); if (id) this.items = p.items || []; }, dxCEdit, {
    byIndex: function () { return this.p.idx; },
    GetItemCount: function () { return this.items.length; },
    GetItem: function (i) { var t = this.items[i]; return t ? { index: i, text: t[0], value: t[1] } : null; },
    FindItemByValue: function (v) { for (var i = 0; i < this.items.length; i++) if (String(this.items[i][1]) == String(v)) return this.GetItem(i); return null; },
    FindItemByText: function (t) { for (var i = 0; i < this.items.length; i++) if (this.items[i][0] == t) return this.GetItem(i); return null; },
    GetSelectedIndex: function () {
        if (this.p.radios) { var r = document.getElementsByName(this.p.n); for (var i = 0; i < r.length; i++) if (r[i].checked) return +r[i].value; return -1; }
        var el = this.GetInputElement();
        if (!el) return -1;
        if (this.byIndex()) return el.value === '' ? -1 : +el.value;
        var it = el.tagName == 'SELECT' ? this.FindItemByValue(el.value) : this.FindItemByText(el.value);
        return it ? it.index : -1;
    },
    SetSelectedIndex: function (i) {
        if (this.p.radios) { var r = document.getElementsByName(this.p.n); for (var k = 0; k < r.length; k++) r[k].checked = +r[k].value == i; return; }
        var el = this.GetInputElement(), t = this.items[i];
        if (!el) return;
        if (this.byIndex()) el.value = i < 0 ? '' : String(i);
        else el.value = !t ? '' : el.tagName == 'SELECT' ? String(t[1]) : t[0];
    },
    GetSelectedItem: function () { return this.GetItem(this.GetSelectedIndex()); },
    SetSelectedItem: function (it) { this.SetSelectedIndex(it ? it.index : -1); },
    GetValue: function () {
        var it = this.GetSelectedItem();
        if (it) return it.value;
        var el = this.GetInputElement();
        return el && el.tagName == 'INPUT' && el.value !== '' ? el.value : null;
    },
    SetValue: function (v) { var it = this.FindItemByValue(v); if (it) this.SetSelectedIndex(it.index); else if (this.GetInputElement() && this.GetInputElement().tagName == 'INPUT') dxCEdit.prototype.SetValue.call(this, v); else this.SetSelectedIndex(-1); },
    GetText: function () { var it = this.GetSelectedItem(); if (it) return it.text; var el = this.GetInputElement(); return el && el.tagName == 'INPUT' ? el.value : ''; },
    SetText: function (t) { var it = this.FindItemByText(t); if (it) this.SetSelectedIndex(it.index); else if (this.GetInputElement() && this.GetInputElement().tagName == 'INPUT') this.GetInputElement().value = t; },
    AddItem: function (text, value) {
        if (value === undefined) value = text;
        this.items.push([text, value]);
        var el = this.p.list ? dxEl(this.id + '_L') : this.GetInputElement();
        if (el && (el.tagName == 'SELECT' || el.tagName == 'DATALIST')) {
            var o = document.createElement('option');
            o.value = el.tagName == 'DATALIST' ? text : this.byIndex() ? String(this.items.length - 1) : String(value);
            if (el.tagName == 'SELECT') o.text = text;
            el.appendChild(o);
        }
        return this.items.length - 1;
    },
    ClearItems: function () {
        this.items = [];
        var el = this.p.list ? dxEl(this.id + '_L') : this.GetInputElement();
        if (el && (el.tagName == 'SELECT' || el.tagName == 'DATALIST')) while (el.firstChild) el.removeChild(el.firstChild);
    }
});

var dxCCheckBox = dxExtend(function (id, name, p, ev) { dxCEdit.call(this, id, name, p, ev); }, dxCEdit, {
    GetChecked: function () { var i = this.GetInputElement(); return !!i && i.checked; },
    SetChecked: function (c) { var i = this.GetInputElement(); if (i) i.checked = !!c; this.Sync(); },
    GetValue: function () { return this.GetChecked(); },
    SetValue: function (v) { this.SetChecked(v); },
    Sync: function () { var s = dxEl(this.id + '_S'); if (s) s.value = this.GetChecked() ? 'C' : 'U'; },
    OnChange: function () {}
});
function dxCheckClick(id) {
    var o = dxAll[id];
    if (!o) return;
    o.Sync();
    if (o.p.group) for (var k in dxAll) if (dxAll[k] !== o && dxAll[k].p.group == o.p.group && dxAll[k].Sync) dxAll[k].Sync();
    o.Raise('CheckedChanged', {}); o.Raise('ValueChanged', {});
}

function dxButtonClick(id, i) { var o = dxAll[id]; if (o) o.Raise('ButtonClick', { buttonIndex: i }); }

// Month calendar drawn into <id>_G; the chosen date (yyyy-mm-dd) sits in <id>_I.
var dxCCalendar = dxExtend(function (id, name, p, ev) {
    dxCEdit.call(this, id, name, p, ev);
    if (!id) return;
    var d = (p.visible || '').split('-');
    this.year = +d[0]; this.month = +d[1] - 1;
    this.Draw();
}, dxCEdit, {
    GetSelectedDate: function () { var v = this.GetText(); if (!v) return null; var d = v.split('-'); return new Date(+d[0], +d[1] - 1, +d[2]); },
    SetSelectedDate: function (d) { dxCEdit.prototype.SetValue.call(this, d ? d.getFullYear() + '-' + ('0' + (d.getMonth() + 1)).slice(-2) + '-' + ('0' + d.getDate()).slice(-2) : ''); this.Draw(); },
    GetValue: function () { return this.GetSelectedDate(); },
    SetValue: function (d) { this.SetSelectedDate(d); },
    Pick: function (d) {
        this.SetSelectedDate(d);
        this.Raise('SelectionChanged', {}); this.Raise('ValueChanged', {});
        if (this.p.autoPostBack) __doPostBack(this.p.n, '');
    },
    Move: function (m) { var d = new Date(this.year, this.month + m, 1); this.year = d.getFullYear(); this.month = d.getMonth(); this.Draw(); },
    Draw: function () {
        var g = dxEl(this.id + '_G'), o = this;
        if (!g) return;
        var sel = this.GetText(), now = new Date(), first = new Date(this.year, this.month, 1), start = 1 - first.getDay();
        var h = '<table cellspacing="0" cellpadding="2" style="text-align:center;border-collapse:collapse"><tr><td><a href="javascript:void(0)" data-m="-1">&lt;</a></td><td colspan="5"><b>' +
            this.year + '-' + (this.month + 1) + '</b></td><td><a href="javascript:void(0)" data-m="1">&gt;</a></td></tr><tr>';
        var names = ['日', '一', '二', '三', '四', '五', '六'];
        for (var i = 0; i < 7; i++) h += '<td>' + names[i] + '</td>';
        for (var w = 0; w < 6; w++) {
            h += '</tr><tr>';
            for (var k = 0; k < 7; k++) {
                var d = new Date(this.year, this.month, start + w * 7 + k);
                var key = d.getFullYear() + '-' + ('0' + (d.getMonth() + 1)).slice(-2) + '-' + ('0' + d.getDate()).slice(-2);
                var today = d.toDateString() == now.toDateString();
                h += '<td style="cursor:pointer;' + (d.getMonth() != this.month ? 'color:#aaa;' : '') + (key == sel ? 'background:#9fbbd5;' : today ? 'border:1px solid #9fbbd5;' : '') +
                    '" data-d="' + key + '">' + d.getDate() + '</td>';
            }
        }
        h += '</tr>';
        if (this.p.today || this.p.clear)
            h += '<tr><td colspan="7">' + (this.p.today ? '<a href="javascript:void(0)" data-t="1">' + this.p.today + '</a> ' : '') +
                (this.p.clear ? '<a href="javascript:void(0)" data-c="1">' + this.p.clear + '</a>' : '') + '</td></tr>';
        g.innerHTML = h + '</table>';
        g.onclick = function (e) {
            var t = (e || window.event).target || (e || window.event).srcElement;
            if (t.getAttribute('data-m')) o.Move(+t.getAttribute('data-m'));
            else if (t.getAttribute('data-d')) { var p = t.getAttribute('data-d').split('-'); o.Pick(new Date(+p[0], +p[1] - 1, +p[2])); }
            else if (t.getAttribute('data-t')) { var n = new Date(); o.year = n.getFullYear(); o.month = n.getMonth(); o.Pick(new Date(n.getFullYear(), n.getMonth(), n.getDate())); }
            else if (t.getAttribute('data-c')) o.Pick(null);
        };
    }
});

var dxCLabel = dxExtend(function (id, name, p, ev) { dxCControl.call(this, id, name, p, ev); }, dxCControl, {
    GetText: function () { var m = this.GetMainElement(); return m ? (m.textContent || m.innerText || '') : ''; },
    SetText: function (t) { var m = this.GetMainElement(); if (m) { m.innerHTML = ''; m.appendChild(document.createTextNode(t == null ? '' : t)); } },
    GetValue: function () { return this.GetText(); },
    SetValue: function (v) { this.SetText(v); }
});
var dxCHyperLink = dxExtend(function (id, name, p, ev) { dxCControl.call(this, id, name, p, ev); }, dxCControl, {
    A: function () { return dxEl(this.id + '_A'); },
    GetText: function () { var a = this.A(); return a ? (a.textContent || a.innerText || '') : ''; },
    SetText: function (t) { var a = this.A(); if (a) { a.innerHTML = ''; a.appendChild(document.createTextNode(t)); } },
    GetNavigateUrl: function () { var a = this.A(); return a ? a.getAttribute('href') : ''; },
    SetNavigateUrl: function (u) { var a = this.A(); if (a) a.setAttribute('href', u); }
});
var dxCImage = dxExtend(function (id, name, p, ev) { dxCControl.call(this, id, name, p, ev); }, dxCControl, {
    GetImageUrl: function () { var m = this.GetMainElement(); return m ? m.src : ''; },
    SetImageUrl: function (u) { var m = this.GetMainElement(); if (m) m.src = u; },
    SetSize: function (w, h) { var m = this.GetMainElement(); if (m) { m.style.width = w + 'px'; m.style.height = h + 'px'; } }
});

// Tabs: <id>_T<i> headers, <id>_C<i> contents, active index in <id>_ATI.
var dxCTabControl = dxExtend(function (id, name, p, ev) { dxCControl.call(this, id, name, p, ev); }, dxCControl, {
    GetTabCount: function () { return this.p.count; },
    GetTab: function (i) { var t = dxEl(this.id + '_T' + i); return t ? { index: i, name: String(i), GetText: function () { return t.textContent || t.innerText; } } : null; },
    GetActiveTabIndex: function () { var h = dxEl(this.id + '_ATI'); return h ? +h.value : 0; },
    GetActiveTab: function () { return this.GetTab(this.GetActiveTabIndex()); },
    SetActiveTab: function (t) { this.SetActiveTabIndex(t && t.index !== undefined ? t.index : t); },
    SetActiveTabIndex: function (i) {
        var h = dxEl(this.id + '_ATI');
        if (h) h.value = i;
        for (var k = 0; k < this.p.count; k++) {
            var t = dxEl(this.id + '_T' + k), c = dxEl(this.id + '_C' + k);
            if (t) { t.style.background = k == i ? '#fff' : '#d7e9f1'; t.style.fontWeight = k == i ? 'bold' : ''; }
            if (c) c.style.display = k == i ? '' : 'none';
        }
    }
});
function dxTabClick(id, i) {
    var o = dxAll[id];
    if (!o) return;
    var e = o.Raise('TabClick', { tab: o.GetTab(i), cancel: false });
    if (e.cancel) return;
    o.SetActiveTabIndex(i);
    o.Raise('ActiveTabChanged', { tab: o.GetTab(i) });
    if (o.p.postBack) eval(o.p.postBack);
}

var dxCNavBar = dxExtend(function (id, name, p, ev) { dxCControl.call(this, id, name, p, ev); }, dxCControl, {
    GetGroup: function (i) { var o = this, c = dxEl(this.id + '_GC' + i); return c ? { index: i, GetExpanded: function () { return c.style.display != 'none'; }, SetExpanded: function (v) { c.style.display = v ? '' : 'none'; o.Raise('ExpandedChanged', { group: this }); } } : null; }
});
function dxNavBarToggle(id, i) { var o = dxAll[id], g = o && o.GetGroup(i); if (g) g.SetExpanded(!g.GetExpanded()); }

// Popup window: moved under the form so it can be placed anywhere on the page.
var dxCPopup = dxExtend(function (id, name, p, ev, old) {
    dxCControl.call(this, id, name, p, ev);
    if (!id) return;
    var m = this.GetMainElement(), o = this, f = document.forms[0] || document.body;
    if (old && old.el && old.el !== m && old.el.parentNode) old.el.parentNode.removeChild(old.el);
    this.el = m;
    if (m && m.parentNode !== f) f.appendChild(m);
    if (p.closeAction == 'OuterMouseClick' && document.addEventListener)
        document.addEventListener('mousedown', function (e) { if (o.IsVisible() && !o.el.contains(e.target)) o.Hide(); });
    var h = dxEl(id + '_PWH');
    if (h && p.drag) h.onmousedown = function (e) {
        e = e || window.event;
        var sx = e.clientX - m.offsetLeft, sy = e.clientY - m.offsetTop;
        document.onmousemove = function (ev2) { ev2 = ev2 || window.event; m.style.left = (ev2.clientX - sx) + 'px'; m.style.top = (ev2.clientY - sy) + 'px'; return false; };
        document.onmouseup = function () { document.onmousemove = null; document.onmouseup = null; };
        return false;
    };
    if (p.show) this.Show();
}, dxCControl, {
    IsVisible: function () { return !!this.el && this.el.style.display != 'none'; },
    GetVisible: function () { return this.IsVisible(); },
    SetVisible: function (v) { if (v) this.Show(); else this.Hide(); },
    Place: function (x, y) {
        var m = this.el, sx = window.pageXOffset || document.documentElement.scrollLeft, sy = window.pageYOffset || document.documentElement.scrollTop;
        var vw = document.documentElement.clientWidth, vh = document.documentElement.clientHeight;
        m.style.display = 'block';
        if (x == null) { x = sx + (vw - m.offsetWidth) / 2; y = sy + (vh - m.offsetHeight) / 2; }
        x = Math.max(sx, Math.min(x, sx + vw - m.offsetWidth)); y = Math.max(sy, Math.min(y, sy + vh - m.offsetHeight));
        m.style.left = x + 'px'; m.style.top = y + 'px';
        this.Raise('PopUp', {});
    },
    Show: function () { this.Place(null, null); },
    ShowAtPos: function (x, y) { this.Place(x, y); },
    ShowAtElement: function (el) {
        if (!el || !el.getBoundingClientRect) { this.Show(); return; }
        var r = el.getBoundingClientRect();
        this.Place(r.left + (window.pageXOffset || document.documentElement.scrollLeft), r.bottom + (window.pageYOffset || document.documentElement.scrollTop));
    },
    ShowAtElementByID: function (id) { this.ShowAtElement(dxEl(id)); },
    Hide: function () {
        if (!this.IsVisible()) return;
        var e = this.Raise('Closing', { cancel: false });
        if (e.cancel) return;
        this.el.style.display = 'none';
        this.Raise('CloseUp', {});
    },
    UpdatePosition: function () { if (this.IsVisible()) this.Show(); },
    GetContentIFrame: function () { return dxEl(this.id + '_CIF'); },
    GetContentUrl: function () { var f = this.GetContentIFrame(); return f && f.style.display != 'none' ? f.src : ''; },
    SetContentUrl: function (u) {
        var f = this.GetContentIFrame();
        if (!f) return;
        f.src = u; f.style.display = 'block';
        var c = dxEl(this.id + '_PWC');
        if (c) c.style.padding = '0';
    },
    GetHeaderText: function () { var h = dxEl(this.id + '_PWH'); return h ? h.lastChild.nodeValue : ''; },
    SetHeaderText: function (t) { var h = dxEl(this.id + '_PWH'); if (h) { if (h.lastChild && h.lastChild.nodeType == 3) h.removeChild(h.lastChild); h.appendChild(document.createTextNode(t)); } },
    SetSize: function (w, h) { this.el.style.width = w + 'px'; var c = dxEl(this.id + '_PWC'); if (c) c.style.height = h + 'px'; }
});
function dxPopupClose(id) { var o = dxAll[id]; if (o) o.Hide(); }

var ASPxClientEdit = {
    Editors: function (c) { var r = []; if (!c) return r; for (var k in dxAll) { var o = dxAll[k], m = o.GetMainElement && o.GetMainElement(); if (o.Validate && m && c.contains(m)) r.push(o); } return r; },
    ValidateEditorsInContainer: function (c) {
        var eds = this.Editors(c), ok = true, first = null;
        for (var i = 0; i < eds.length; i++) if (!eds[i].Validate()) { ok = false; first = first || eds[i]; }
        if (first && first.p.focusOnError) first.Focus();
        return ok;
    },
    ValidateEditorsInContainerById: function (id) { return this.ValidateEditorsInContainer(dxEl(id)); },
    ClearEditorsInContainer: function (c) { var eds = this.Editors(c); for (var i = 0; i < eds.length; i++) { eds[i].SetValue(null); eds[i].SetIsValid(true); } },
    ClearEditorsInContainerById: function (id) { this.ClearEditorsInContainer(dxEl(id)); }
};
if (typeof (Sys) !== 'undefined' && Sys.Application && Sys.Application.notifyScriptLoaded) Sys.Application.notifyScriptLoaded();
