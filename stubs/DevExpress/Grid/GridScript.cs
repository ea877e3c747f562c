// Stand-in for the DevExpress ASPx v7.2 grid's client script: the page-level aspxGV* calls and
// the client grid object (dxCGridView, made by dx.js's dxCreate under ClientInstanceName) with
// the selection calls and SelectionChanged.
// Selected rows live in the grid's hidden "_sel" field as JSON {key: {field: value}}, so they
// survive paging postbacks. Commands post back to the grid with __doPostBack.
namespace DevExpress.Web.ASPxGridView
{
    static class GridScript
    {
        /// <summary>
        /// GetSelectedFieldValues here calls its callback at once with values read from the hidden
        /// field, while ASPxGridView gets them from the server in a callback and calls it later.
        /// The SelectionChanged arguments carry only visibleIndex and isSelected, without the
        /// isAllRecordsOnPage and isChangedOnServer of ASPxGridView's selection event arguments.
        /// </summary>
        internal const string Source = @"
function aspxGV(id){return document.getElementById(id);}
function aspxGVPost(id,arg){__doPostBack(aspxGV(id).getAttribute('data-uid'),arg);}
function aspxGVStartEditRow(id,vi){aspxGVPost(id,'EDIT|'+vi);}
function aspxGVAddNewRow(id){aspxGVPost(id,'NEW');}
function aspxGVUpdateEdit(id){aspxGVPost(id,'UPD');}
function aspxGVCancelEdit(id){aspxGVPost(id,'CANCEL');}
function aspxGVApplyFilter(id){aspxGVPost(id,'FILTER');}
function aspxGVClearFilter(id){aspxGVPost(id,'CLEAR');}
function aspxGVDeleteRow(id,vi){var c=aspxGV(id).getAttribute('data-confirm');if(c==null||confirm(c))aspxGVPost(id,'DEL|'+vi);}
function aspxGVToggle(a){var tr=a.parentNode.parentNode,l=+tr.getAttribute('data-gl'),hide=a.innerHTML!='\u25B6';a.innerHTML=hide?'\u25B6':'\u25BC';
 for(var r=tr.nextSibling;r;r=r.nextSibling){if(r.nodeType!=1)continue;var g=r.getAttribute('data-gl');if(g!=null&&+g<=l)break;
  r.style.display=hide?'none':'';if(!hide&&g!=null)r.getElementsByTagName('a')[0].innerHTML='\u25BC';}}
function aspxGVSelect(id,box){var o=dxAll[id],tr=box.parentNode.parentNode;o.setSel(tr,box.checked);
 o.Raise('SelectionChanged',{visibleIndex:+tr.getAttribute('data-vi'),isSelected:box.checked});}
var dxCGridView=dxExtend(function(id,name,p,ev){dxCControl.call(this,id,name,p,ev);if(!id)return;
 var m=this.sel(),r=this.rows();for(var i=0;i<r.length;i++)if(r[i].getAttribute('data-k') in m){var b=r[i].querySelector('input[type=checkbox]');if(b)b.checked=true;}
},dxCControl,{
 sel:function(){var v=aspxGV(this.id+'_sel').value;return v?JSON.parse(v):{};},
 rows:function(){return aspxGV(this.id).querySelectorAll('tr[data-v]');},
 row:function(vi){return aspxGV(this.id).querySelector('tr[data-v][data-vi=""'+vi+'""]');},
 setSel:function(tr,on){var m=this.sel(),k=tr.getAttribute('data-k');if(on)m[k]=JSON.parse(tr.getAttribute('data-v'));else delete m[k];
  aspxGV(this.id+'_sel').value=JSON.stringify(m);var b=tr.querySelector('input[type=checkbox]');if(b)b.checked=on;},
 GetSelectedRowCount:function(){var n=0,m=this.sel();for(var k in m)n++;return n;},
 GetSelectedKeysOnPage:function(){var m=this.sel(),r=this.rows(),a=[];for(var i=0;i<r.length;i++){var k=r[i].getAttribute('data-k');if(k in m)a.push(k);}return a;},
 GetSelectedFieldValues:function(names,cb){var m=this.sel(),f=names.split(';'),a=[];for(var k in m){var v=m[k],x=[];for(var i=0;i<f.length;i++)x.push(v[f[i]]);a.push(f.length==1?x[0]:x);}cb(a);},
 SelectRowOnPage:function(vi,on){var tr=this.row(vi);on=on!==false;if(tr){this.setSel(tr,on);this.Raise('SelectionChanged',{visibleIndex:vi,isSelected:on});}},
 UnselectRows:function(){aspxGV(this.id+'_sel').value='';var r=this.rows();for(var i=0;i<r.length;i++){var b=r[i].querySelector('input[type=checkbox]');if(b)b.checked=false;}},
 StartEditRow:function(vi){aspxGVStartEditRow(this.id,vi);},
 AddNewRow:function(){aspxGVAddNewRow(this.id);},
 DeleteRow:function(vi){aspxGVDeleteRow(this.id,vi);},
 UpdateEdit:function(){aspxGVUpdateEdit(this.id);},
 CancelEdit:function(){aspxGVCancelEdit(this.id);},
 GotoPage:function(i){aspxGVPost(this.id,'PAGE|'+i);},
 Refresh:function(){aspxGVPost(this.id,'');}
});
";
    }
}
