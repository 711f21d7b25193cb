' Stand-in for FileMaker with the DotNet2FM bridge, which is not rebuilt: it does FileMaker's
' part and no more. It loads PDFPrintButtons.dll, finds a function by its name, passes the
' command line's values, calls it on an STA thread and prints what comes back.
'   mono FileMakerHost.exe PDFPrintOut /tmp/a.pdf 1 1
'   mono FileMakerHost.exe PDFInitialize 1 -- PDFPrint /tmp/a.pdf 1 -- PDFDispose 1
Imports System.Reflection
Imports System.Threading
Imports DotNet2FMInterface

Public Class FileMakerHost

    Private Class Environment
        Implements IEnvironment
    End Class

    ''' <summary>
    ''' A value as FileMaker hands it over: a number where the text is numeric.
    ''' </summary>
    Public Class Data
        Implements IData
        Private number As Double
        Private text As String

        Public Sub New(ByVal value As String)
            text = value
            Double.TryParse(value, Globalization.NumberStyles.Float, Globalization.CultureInfo.InvariantCulture, number)
        End Sub

        Public Property AsNumber() As Double Implements IData.AsNumber
            Get
                Return number
            End Get
            Set(ByVal value As Double)
                number = value
                text = value.ToString(Globalization.CultureInfo.InvariantCulture)
            End Set
        End Property

        Public ReadOnly Property AsText() As String Implements IData.AsText
            Get
                Return text
            End Get
        End Property
    End Class

    Public Class DataVector
        Implements IDataVector
        Private ReadOnly values() As IData

        Public Sub New(ByVal values() As IData)
            Me.values = values
        End Sub

        Default Public ReadOnly Property Item(ByVal index As Integer) As IData Implements IDataVector.Item
            Get
                Return values(index)
            End Get
        End Property
    End Class

    ''' <summary>
    ''' Calls the plug-in's function name with the values; returns InvokeMethod's answer and
    ''' leaves the function's result in result.
    ''' </summary>
    Public Shared Function CallFunction(ByVal plugin As IPlugin, ByVal name As String, ByVal values() As String, ByVal result As IData) As Boolean
        Dim env As New Environment
        For i As Short = 0 To CShort(plugin.MethodCount - 1)
            If plugin.GetMethodInfo(i).Name = name Then
                Dim parms As New DataVector(Array.ConvertAll(values, Function(v) CType(New Data(v), IData)))
                Dim returned As Boolean
                Dim worker As New Thread(Sub() returned = plugin.InvokeMethod(i, env, parms, result))
                worker.SetApartmentState(ApartmentState.STA)
                worker.Start()
                worker.Join()
                Return returned
            End If
        Next
        Throw New ArgumentException("No function " & name)
    End Function

    ''' <summary>
    ''' Logs what the windows throw instead of leaving it to Mono, which would close them all.
    ''' </summary>
    Public Shared Sub LogThreadExceptions()
        AddHandler Application.ThreadException, Sub(s, e) Console.WriteLine("ThreadException: " & e.Exception.Message)
        Application.SetUnhandledExceptionMode(UnhandledExceptionMode.CatchException)
    End Sub

    Public Shared Function Main(ByVal args() As String) As Integer
        LogThreadExceptions()
        If args.Length = 0 Then
            Console.WriteLine("usage: FileMakerHost FunctionName [value ...] [-- FunctionName [value ...] ...]")
            Return 2
        End If
        Dim file As String = IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "PDFPrintButtons.dll")
        Dim plugintype As Type = Array.Find(Assembly.LoadFrom(file).GetTypes(), Function(t) GetType(IPlugin).IsAssignableFrom(t))
        Dim plugin As IPlugin = CType(Activator.CreateInstance(plugintype), IPlugin)
        Dim env As New Environment
        plugin.Init(env)
        ' A lone -- starts the next call to the same plug-in, as FileMaker keeps it loaded. The
        ' calls come a second apart, as a user's clicks do: under Mono, libgdiplus crashes when
        ' PDFInitialize's window thread and the next call build their viewers at the same time.
        Dim calls As New List(Of List(Of String)) From {New List(Of String)}
        For Each arg As String In args
            If arg = "--" Then calls.Add(New List(Of String)) Else calls.Last().Add(arg)
        Next
        For Each values As List(Of String) In calls
            If values IsNot calls(0) Then Thread.Sleep(1000)
            Dim result As New Data("")
            Dim returned As Boolean = CallFunction(plugin, values(0), values.Skip(1).ToArray(), result)
            Console.WriteLine("returned: " & returned & "  result: " & result.AsText)
        Next
        plugin.Shutdown(env)
        Return 0
    End Function
End Class
