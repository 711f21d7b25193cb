Option Explicit On
Option Strict On

Imports System.ComponentModel
Imports System.Globalization
Imports System.Runtime.InteropServices
Imports System.Drawing.Printing
Imports System.Security.Permissions


Namespace qPrintComponent
    ''<para>Level</para>
    ''<para>[in] Specifies the type of structure that the function returns in the information buffer. 
    '' If the requested level is not supported, the function fails, and GetLastError returns ERROR_INVALID_LEVEL.</para>
    ''This parameter can be one of the following values: 
    '' 
    ''<para>Level 1: Return a DRIVER_INFO_1 structure.</para> 
    ''Level 2: Return a DRIVER_INFO_2 structure. 
    ''Level 3: Return a DRIVER_INFO_3 structure. 
    ''Level 4: Return a DRIVER_INFO_4 structure. 
    ''Level 5: Return a DRIVER_INFO_5 structure. 
    ''Level 6: Return a DRIVER_INFO_6 structure. 
    ''<para/>
    Friend Class qSafeDriverInfos
        Inherits qSafeInfo
        Dim _servername As String
        Dim _collection As Dictionary(Of String, qSafeDriverInfo)
        Dim recordcount As Integer

        ''' <summary>
        ''' No printer handle is involved. The list for the given server is filled at once, so a new
        ''' instance already holds data.
        ''' </summary>
        Friend Sub New(ByVal ServerName As String, ByVal level As Integer)
            MyBase.New(IntPtr.Zero, level)
            Me._servername = ServerName
            Me.RefreshInfo()
        End Sub

        <PrintingPermission(SecurityAction.Demand, Level:=PrintingPermissionLevel.DefaultPrinting)> _
        Protected Friend Overrides Sub RefreshInfo()
            ' Clearing the cache makes Drivers rebuild its dictionary from the new buffer.
            Me._collection = Nothing
            ' This uses the same two-step sizing as for one driver. Here, however, any failure of
            ' the second call throws, whatever BytesNeeded says.
            If Not qStatic.EnumPrinterDrivers(_servername, Nothing, Me.Level, Me.handle, Me.Size, Me.BytesNeeded, Me.recordcount) AndAlso Me.BytesNeeded > 0 Then
                ' *** Allocation HGlobal in reserved Process Memory Space
                Me.AllocMem()

                ' *** Internal RefInfo
                If Not qStatic.EnumPrinterDrivers(_servername, Nothing, Me.Level, Me.handle, Me.Size, Me.BytesNeeded, Me.recordcount) Then
                    Throw New Win32Exception("DriverInfo" & Me.Level.ToString(System.Globalization.CultureInfo.InvariantCulture) & " Error")
                End If

            End If
        End Sub

        Friend ReadOnly Property nDrivers() As qSafeDriverInfo()
            Get
                ' With recordcount 0 this is an empty array, returned before the level is ever
                ' checked.
                Dim result(0 To Me.recordcount - 1) As qSafeDriverInfo
                Dim current As IntPtr = Me.handle
                Dim i As Integer
                For i = 1 To Me.recordcount
                    Select Case Me.Level
                        Case 1
                            result(i - 1) = New DriverInfo1(current)
                            ' Records lie back to back, and record i starts at handle + i ×
                            ' stride. Level 1 has one pointer, so the stride is IntPtrSize. Level
                            ' 2 has six pointer-sized slots, for example 6 × 4 = 24 bytes when
                            ' IntPtrSize is 4. The address is 64-bit where the process is.
                            current = New IntPtr(Me.handle.ToInt64 + i * Me.IntPtrSize * 1)
                        Case 2
                            result(i - 1) = New DriverInfo2(current)
                            current = New IntPtr(Me.handle.ToInt64 + i * Me.IntPtrSize * 6)
                        Case Else
                            ' Levels other than 1 and 2 return Nothing when there is at least one
                            ' record.
                            Return Nothing
                    End Select
                Next
                Return result
            End Get
        End Property
        Friend ReadOnly Property Drivers() As Dictionary(Of String, qSafeDriverInfo)
            Get
                If Me._collection Is Nothing Then
                    ' The dictionary is built once and kept until the next RefreshInfo.
                    Me._collection = New Dictionary(Of String, qSafeDriverInfo)(Me.recordcount)

                    Dim iptr As IntPtr = Me.handle
                    Dim cptr As IntPtr = IntPtr.Zero
                    Dim i As Integer
                    For i = 1 To Me.recordcount
                        If Me.Level = 1 Then
                            ' The driver name is the key. At level 1 it is the first field. At
                            ' higher levels it follows the version number, one IntPtrSize further
                            ' on.
                            cptr = Marshal.ReadIntPtr(iptr)
                        Else
                            cptr = Marshal.ReadIntPtr(iptr, Me.IntPtrSize)
                        End If
                        Select Case Me.Level
                            Case 1
                                ' Dictionary.Add throws on a duplicate name and on a Nothing key,
                                ' which a null name pointer gives.
                                Me._collection.Add(Marshal.PtrToStringUni(cptr), New DriverInfo1(iptr))
                                iptr = New IntPtr(Me.handle.ToInt64 + i * Me.IntPtrSize * 1)
                            Case 2
                                Me._collection.Add(Marshal.PtrToStringUni(cptr), New DriverInfo2(iptr))
                                iptr = New IntPtr(Me.handle.ToInt64 + i * Me.IntPtrSize * 6)
                            Case 3
                                Me._collection.Add(Marshal.PtrToStringUni(cptr), New DriverInfo3(iptr))
                                ' Strides in pointer-sized slots per level are 1, 6, 10, 11, 9 and
                                ' 20. Level 3 with IntPtrSize 4, for example, moves 40 bytes per
                                ' record. With 8-byte pointers the DWORDs of levels 5 and 6 pack
                                ' two to a slot, so those records take 8 and 17 slots.
                                iptr = New IntPtr(Me.handle.ToInt64 + i * Me.IntPtrSize * 10)
                            Case 4
                                Me._collection.Add(Marshal.PtrToStringUni(cptr), New DriverInfo4(iptr))
                                iptr = New IntPtr(Me.handle.ToInt64 + i * Me.IntPtrSize * 11)
                            Case 5
                                Me._collection.Add(Marshal.PtrToStringUni(cptr), New DriverInfo5(iptr))
                                iptr = New IntPtr(Me.handle.ToInt64 + i * Me.IntPtrSize * If(Me.IntPtrSize = 8, 8, 9))
                            Case 6
                                Me._collection.Add(Marshal.PtrToStringUni(cptr), New DriverInfo6(iptr))
                                iptr = New IntPtr(Me.handle.ToInt64 + i * Me.IntPtrSize * If(Me.IntPtrSize = 8, 17, 20))
                            Case Else
                                ' Levels outside 1 to 6 return Nothing.
                                Return Nothing

                        End Select
                    Next
                End If

                Return Me._collection
            End Get
        End Property

    End Class
End Namespace
