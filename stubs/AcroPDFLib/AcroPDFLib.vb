' Stand-in for Adobe Reader's ActiveX interop assembly (AcroPDFLib). The Reader is a renderer
' that is not rebuilt here: this file holds only the interfaces that axAcroPDFLib.AxAcroPDF uses.
' No class implements them, so AxAcroPDF's members throw InvalidActiveXStateException off Windows.
Imports System.Runtime.InteropServices

Namespace AcroPDFLib

    <ComImport(), Guid("3B813CE7-7C10-4F84-AD06-9DF76D97A9AA"), InterfaceType(ComInterfaceType.InterfaceIsIDispatch)> _
    Friend Interface IAcroAXDocShim
        <DispId(1)> Property src() As String
        <DispId(2)> Function LoadFile(ByVal fileName As String) As Boolean
        <DispId(3)> Sub setShowToolbar(ByVal [on] As Boolean)
        <DispId(4)> Sub gotoFirstPage()
        <DispId(5)> Sub gotoLastPage()
        <DispId(6)> Sub gotoNextPage()
        <DispId(7)> Sub gotoPreviousPage()
        <DispId(8)> Sub setCurrentPage(ByVal n As Integer)
        <DispId(9)> Sub goForwardStack()
        <DispId(10)> Sub goBackwardStack()
        <DispId(11)> Sub setPageMode(ByVal pageMode As String)
        <DispId(12)> Sub setLayoutMode(ByVal layoutMode As String)
        <DispId(13)> Sub setNamedDest(ByVal namedDest As String)
        <DispId(14)> Sub Print()
        <DispId(15)> Sub printWithDialog()
        <DispId(16)> Sub setZoom(ByVal percent As Single)
        <DispId(17)> Sub setZoomScroll(ByVal percent As Single, ByVal left As Single, ByVal top As Single)
        <DispId(18)> Sub setView(ByVal viewMode As String)
        <DispId(19)> Sub setViewScroll(ByVal viewMode As String, ByVal offset As Single)
        <DispId(20)> Sub setViewRect(ByVal left As Single, ByVal top As Single, ByVal width As Single, ByVal height As Single)
        <DispId(21)> Sub printPages(ByVal from As Integer, ByVal [to] As Integer)
        <DispId(22)> Sub printPagesFit(ByVal from As Integer, ByVal [to] As Integer, ByVal shrinkToFit As Boolean)
        <DispId(23)> Sub printAll()
        <DispId(24)> Sub printAllFit(ByVal shrinkToFit As Boolean)
        <DispId(25)> Sub setShowScrollbars(ByVal [on] As Boolean)
        <DispId(26)> Function GetVersions() As Object
        <DispId(27)> Sub setCurrentHightlight(ByVal a As Integer, ByVal b As Integer, ByVal c As Integer, ByVal d As Integer)
        <DispId(28)> Sub setCurrentHighlight(ByVal a As Integer, ByVal b As Integer, ByVal c As Integer, ByVal d As Integer)
        <DispId(29)> Sub postMessage(ByVal strArray As Object)
        <DispId(30)> Property messageHandler() As Object
    End Interface

    <ComImport(), Guid("E790A0D9-CA4B-4D04-8EF3-2D7E8FBD4E22"), InterfaceType(ComInterfaceType.InterfaceIsIDispatch)> _
    Friend Interface _IAcroAXDocShimEvents
        <DispId(1)> Sub OnError()
        <DispId(2)> Sub OnMessage()
    End Interface

End Namespace
