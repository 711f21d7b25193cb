' Stand-in for the types of FileMaker's DotNet2FM bridge that the plug-in uses. FileMaker is a
' host program that is not rebuilt; Host/FileMakerHost loads the plug-in through these types.
Namespace DotNet2FMInterface

    Public Enum MethodFlags
        IsVisible = 1
    End Enum

    Public Interface IEnvironment
    End Interface

    ''' <summary>
    ''' A parameter or result: a number or a text.
    ''' </summary>
    Public Interface IData
        Property AsNumber() As Double
        ReadOnly Property AsText() As String
    End Interface

    Public Interface IDataVector
        Default ReadOnly Property Item(ByVal index As Integer) As IData
    End Interface

    Public Interface IMethodInfo
        ReadOnly Property Name() As String
    End Interface

    Public Class MethodInfo
        Implements IMethodInfo
        Private ReadOnly _name As String
        Public ReadOnly Prototype As String
        Public ReadOnly MinParams As Integer
        Public ReadOnly MaxParams As Integer
        Public ReadOnly Flags As MethodFlags

        Public Sub New(ByVal name As String, ByVal prototype As String, ByVal minParams As Integer, ByVal maxParams As Integer, ByVal flags As MethodFlags)
            _name = name
            Me.Prototype = prototype
            Me.MinParams = minParams
            Me.MaxParams = maxParams
            Me.Flags = flags
        End Sub

        Public ReadOnly Property Name() As String Implements IMethodInfo.Name
            Get
                Return _name
            End Get
        End Property
    End Class

    Public Interface IPlugin
        ReadOnly Property PluginID() As String
        ReadOnly Property MethodBase() As Short
        ReadOnly Property CanIdle() As Boolean
        ReadOnly Property CanPreferences() As Boolean
        ReadOnly Property MethodCount() As Short
        Sub Init(ByVal environment As IEnvironment)
        Sub Shutdown(ByVal environment As IEnvironment)
        Sub Idle(ByVal environment As IEnvironment)
        Sub Preferences()
        Function GetMethodInfo(ByVal nMethodIndex As Short) As IMethodInfo
        Function InvokeMethod(ByVal nMethodIndex As Short, ByVal environment As IEnvironment, ByVal parms As IDataVector, ByVal result As IData) As Boolean
    End Interface
End Namespace
