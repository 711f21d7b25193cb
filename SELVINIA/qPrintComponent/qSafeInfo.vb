Option Explicit On
Option Strict On

Imports System.Runtime.InteropServices

Namespace qPrintComponent
    ''' <summary>
    ''' Base of the info holders: the SafeHandle's handle is the info buffer that GetPrinter,
    ''' GetPrinterDriver or EnumPrinterDrivers fill at Level. Fields are read by their index in
    ''' the Win32 structure, one pointer-sized slot each. A holder made from a memory handle reads
    ''' a record inside another holder's buffer and frees nothing.
    ''' </summary>
    Friend MustInherit Class qSafeInfo
        Inherits SafeHandle

        Private _level As Integer
        Private _printersafehandle As SafeHandle
        Private _ownsmemory As Boolean
        Private _strings As New List(Of IntPtr)
        Protected Friend Size As Integer
        Protected Friend BytesNeeded As Integer

        Protected Friend Sub New(ByVal PrinterHandle As SafeHandle, ByVal level As Integer)
            MyBase.New(IntPtr.Zero, True)
            _printersafehandle = PrinterHandle
            _level = level
            RefreshInfo()
        End Sub

        Protected Friend Sub New(ByVal MemoryHandle As IntPtr, ByVal level As Integer)
            MyBase.New(IntPtr.Zero, True)
            SetHandle(MemoryHandle)
            _level = level
        End Sub

        Protected Friend MustOverride Sub RefreshInfo()

        Protected Friend Overridable Function Update() As Boolean
            Return False
        End Function

        Public Overrides ReadOnly Property IsInvalid() As Boolean
            Get
                Return handle = IntPtr.Zero
            End Get
        End Property

        Friend ReadOnly Property Level() As Integer
            Get
                Return _level
            End Get
        End Property

        Friend ReadOnly Property PrinterSafeHandle() As SafeHandle
            Get
                Return _printersafehandle
            End Get
        End Property

        Friend ReadOnly Property PrinterHandle() As IntPtr
            Get
                If _printersafehandle Is Nothing Then Return IntPtr.Zero
                Return _printersafehandle.DangerousGetHandle()
            End Get
        End Property

        Friend ReadOnly Property IntPtrSize() As Integer
            Get
                Return IntPtr.Size
            End Get
        End Property

        ''' <summary>
        ''' Replaces the buffer by one of BytesNeeded bytes.
        ''' </summary>
        Protected Friend Sub AllocMem()
            FreeMem()
            SetHandle(Marshal.AllocHGlobal(BytesNeeded))
            _ownsmemory = True
            Size = BytesNeeded
        End Sub

        Private Sub FreeMem()
            If _ownsmemory AndAlso handle <> IntPtr.Zero Then Marshal.FreeHGlobal(handle)
            _ownsmemory = False
            For Each s As IntPtr In _strings
                Marshal.FreeHGlobal(s)
            Next
            _strings.Clear()
        End Sub

        Protected Overrides Function ReleaseHandle() As Boolean
            FreeMem()
            Return True
        End Function

        Friend Function GetIntField(ByVal index As Integer) As Integer
            Return Marshal.ReadInt32(handle, index * IntPtrSize)
        End Function

        Friend Sub SetIntField(ByVal index As Integer, ByVal value As Integer)
            Marshal.WriteInt32(handle, index * IntPtrSize, value)
        End Sub

        Friend Function GetLongField(ByVal index As Integer) As Long
            Return Marshal.ReadInt64(handle, index * IntPtrSize)
        End Function

        Friend Function GetStringField(ByVal index As Integer) As String
            Return Marshal.PtrToStringUni(Marshal.ReadIntPtr(handle, index * IntPtrSize))
        End Function

        ''' <summary>
        ''' Points the field at a copy of value that lives as long as this holder.
        ''' </summary>
        Friend Sub SetStringField(ByVal index As Integer, ByVal value As String)
            Dim s As IntPtr = Marshal.StringToHGlobalUni(value)
            _strings.Add(s)
            Marshal.WriteIntPtr(handle, index * IntPtrSize, s)
        End Sub
    End Class
End Namespace
