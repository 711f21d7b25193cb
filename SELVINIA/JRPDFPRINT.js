// Folder-level script for the Reader's javascripts folder (PDFViewer.checkscript copies it
// there). Each stamped PDF calls Viewx(...) or Messg(...) from its document script.

var jrLayouts = ["", "SinglePage", "OneColumn", "TwoColumnLeft", "TwoColumnRight", "TwoPageLeft", "TwoPageRight"];

// zoom in percent (0 keeps it), zoom mode as PDFViewer.ZoomMode, layout as PDFViewer.VPageLayout
function Viewx(zoom, zoomMode, layout) {
    var doc = event.target;
    var types = [null, zoomtype.none, zoomtype.fitP, zoomtype.fitW, zoomtype.fitH, zoomtype.fitV, zoomtype.pref, zoomtype.refW];
    if (Number(zoom) > 0) doc.zoom = Number(zoom);
    if (types[Number(zoomMode)]) doc.zoomType = types[Number(zoomMode)];
    if (jrLayouts[Number(layout)]) doc.layout = jrLayouts[Number(layout)];
}

// The arguments in the order PDFViewer writes them; dialog '1' shows the print dialog.
var Messg = app.trustedFunction(function (printer, fromPage, toPage, dialog, copies, reverse, mono, oddEven,
        scaling, rotateCenter, content, pickTray, bookletBinding, bookletDuplexMode, bookletFrom, bookletTo,
        autoRotate, nUpH, nUpV, nUpBorder, nUpOrder, zoom, zoomMode, layout) {
    app.beginPriv();
    var doc = event.target;
    var pp = doc.getPrintParams();
    var c = pp.constants;
    Viewx(zoom, zoomMode, layout);
    if (printer != "") pp.printerName = printer;
    pp.interactive = (dialog == "1") ? c.interactionLevel.full : c.interactionLevel.silent;
    if (fromPage > 0) pp.firstPage = fromPage - 1;
    pp.lastPage = (toPage > 0) ? toPage - 1 : doc.numPages - 1;
    if (copies > 0) pp.NumCopies = copies;
    pp.reversePages = (reverse == "1");
    pp.colorOverride = (mono == "1") ? c.colorOverrides.gray : c.colorOverrides.auto;
    pp.pageSubset = [c.subsets.all, c.subsets.odd, c.subsets.even][Number(oddEven)];
    pp.pageHandling = [c.handling.none, c.handling.fit, c.handling.shrink, c.handling.nUp, c.handling.booklet][Number(scaling)];
    if (rotateCenter == "1") {
        pp.flags &= ~(c.flagValues.suppressCenter | c.flagValues.suppressRotate);
    } else {
        pp.flags |= c.flagValues.suppressCenter | c.flagValues.suppressRotate;
    }
    if (pickTray == "1") pp.flags |= c.flagValues.setPageSize; else pp.flags &= ~c.flagValues.setPageSize;
    pp.printContent = [c.printContents.doc, c.printContents.docAndComments, c.printContents.formFieldsOnly][Number(content)];
    pp.booklet.binding = [c.bookletBindings.Left, c.bookletBindings.Right, c.bookletBindings.LeftTall, c.bookletBindings.RightTall][Number(bookletBinding)];
    pp.booklet.duplexMode = [c.bookletDuplexMode.BothSides, c.bookletDuplexMode.FrontSideOnly, c.bookletDuplexMode.BackSideOnly][Number(bookletDuplexMode)];
    pp.booklet.subsetFrom = Number(bookletFrom);
    pp.booklet.subsetTo = Number(bookletTo);
    pp.nUpAutoRotate = (autoRotate == "1");
    pp.nUpNumPagesH = Number(nUpH);
    pp.nUpNumPagesV = Number(nUpV);
    pp.nUpPageBorder = (nUpBorder == "1");
    pp.nUpPageOrder = [c.nUpPageOrders.Horizontal, c.nUpPageOrders.HorizontalReversed, c.nUpPageOrders.Vertical, c.nUpPageOrders.VerticalReversed][Number(nUpOrder)];
    doc.print(pp);
    app.endPriv();
});
