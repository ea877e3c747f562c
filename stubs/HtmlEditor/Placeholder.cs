namespace Winthusiasm.HtmlEditor { }
