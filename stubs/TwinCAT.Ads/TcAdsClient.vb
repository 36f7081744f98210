' Stand-in for Beckhoff's TwinCAT.Ads client, which no registry here serves, and for the TwinCAT target
' it talks to, a device these machines lack. The target is the text file named by ADS_TARGET, read again
' at every call: a line "State <AdsState>", and lines "<index group> <index offset> <bytes>" in hex, the
' bytes little-endian as ADS carries them. Lines starting with # are comments.
Imports System.IO

Public Enum AdsState
    Invalid
    Init
    Run
    [Stop]
    Config
End Enum

Public Class StateInfo
    Public Property AdsState As AdsState
End Class

Public Class TcAdsClient
    Implements IDisposable

    Private _sTarget As String

    Public Sub Connect(ByVal port As Integer)
        _sTarget = Environment.GetEnvironmentVariable("ADS_TARGET")
        If String.IsNullOrEmpty(_sTarget) Then Throw New InvalidOperationException("ADS_TARGET names no target file for port " & port)
    End Sub

    Public Function ReadState() As StateInfo
        For Each _sWords As String() In Lines()
            If _sWords(0) = "State" Then Return New StateInfo With {.AdsState = CType([Enum].Parse(GetType(AdsState), _sWords(1)), AdsState)}
        Next
        Throw New InvalidOperationException("The ADS target " & _sTarget & " holds no State line")
    End Function

    Public Function ReadAny(ByVal indexGroup As Integer, ByVal indexOffset As Integer, ByVal type As Type) As Object
        Return ReadAny(indexGroup, indexOffset, type.MakeArrayType(), New Integer() {1}).GetValue(0)
    End Function

    ' type is an array type; args(0) is its number of elements.
    Public Function ReadAny(ByVal indexGroup As Integer, ByVal indexOffset As Integer, ByVal type As Type, ByVal args As Integer()) As Object
        Dim _aValues As Array = Array.CreateInstance(type.GetElementType(), args(0))
        Dim _iLength As Integer = Buffer.ByteLength(_aValues)
        For Each _sWords As String() In Lines()
            If _sWords(0) <> "State" AndAlso Convert.ToInt32(_sWords(0), 16) = indexGroup AndAlso Convert.ToInt32(_sWords(1), 16) = indexOffset Then
                If _sWords.Length - 2 < _iLength Then Throw New InvalidOperationException(String.Format("The ADS target holds {0} bytes at index group {1:X}, offset {2:X}; {3} are needed", _sWords.Length - 2, indexGroup, indexOffset, _iLength))
                For i As Integer = 0 To _iLength - 1
                    Buffer.SetByte(_aValues, i, Convert.ToByte(_sWords(i + 2), 16))
                Next
                Return _aValues
            End If
        Next
        Throw New InvalidOperationException(String.Format("The ADS target holds nothing at index group {0:X}, offset {1:X}", indexGroup, indexOffset))
    End Function

    ' The target file's lines as words, without blank lines and comments.
    Private Function Lines() As List(Of String())
        Dim _lLines As New List(Of String())
        For Each _sLine As String In File.ReadAllLines(_sTarget)
            Dim _sWords As String() = _sLine.Split(New Char() {" "c, ControlChars.Tab}, StringSplitOptions.RemoveEmptyEntries)
            If _sWords.Length > 0 AndAlso Not _sWords(0).StartsWith("#") Then _lLines.Add(_sWords)
        Next
        Return _lLines
    End Function

    ' Nothing is held open: the target file is read at every call.
    Public Sub Dispose() Implements IDisposable.Dispose
    End Sub

End Class
