' Stand-in for the JV-Link COM component (JVDTLabLib.JVLink): serves JV-Data records from files.
' Save path: registry HKCU\Software\JVDTLabLib\JVLink, value SavePath (default <CommonApplicationData>\JVLink\).
' Stored data (JVOpen):  <save path>data\<DataSpec>_<yyyyMMddHHmmss>.txt
' Live data (JVRTOpen):  <save path>cache\<DataSpec>_<key>.txt
' Each file holds one JV-Data record a line, Shift-JIS, CRLF or LF; empty lines are skipped.
' Records are handed out byte-exact (raw bytes, never decoded) with CRLF appended.
' JVGets returns -1 once each time it moves on to the next file (second and later files), before that
' file's first record; after JVSkip the next call does the same. Nothing is downloaded: all files are ready at once.
Imports System.Collections.Generic
Imports System.IO
Imports System.Windows.Forms
Imports Microsoft.Win32

Namespace JVDTLabLib

    Public Class JVLink

        Private Const RegKey As String = "Software\JVDTLabLib\JVLink"
        Private Const RegValue As String = "SavePath"

        Private _files As New List(Of String)   ' full paths of the open files, in reading order
        Private _fileIdx As Integer = -1        ' index of the current file in _files
        Private _records As List(Of Byte())     ' records of the current file
        Private _recIdx As Integer

        Public Sub New()
        End Sub

        ''' <summary>The save path, always ending in a directory separator.</summary>
        Public ReadOnly Property m_savepath As String
            Get
                Dim p As String = Nothing
                Using k As RegistryKey = Registry.CurrentUser.OpenSubKey(RegKey)
                    If k IsNot Nothing Then p = TryCast(k.GetValue(RegValue), String)
                End Using
                If String.IsNullOrEmpty(p) Then
                    p = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData), "JVLink")
                End If
                If Not (p.EndsWith("\") OrElse p.EndsWith("/")) Then p &= Path.DirectorySeparatorChar
                Return p
            End Get
        End Property

        ''' <summary>Settings dialog for the save path. 0 = OK (saved), -100 = cancelled.</summary>
        Public Function JVSetUIProperties() As Integer
            Using f As New Form, txt As New TextBox, ok As New Button, cancel As New Button, lbl As New Label
                f.Text = "JV-Link設定"
                f.FormBorderStyle = FormBorderStyle.FixedDialog
                f.MaximizeBox = False
                f.MinimizeBox = False
                f.ShowInTaskbar = False
                f.StartPosition = FormStartPosition.CenterScreen
                f.ClientSize = New Drawing.Size(420, 100)
                lbl.Text = "保存パス"
                lbl.SetBounds(10, 12, 400, 18)
                txt.Text = m_savepath
                txt.SetBounds(10, 32, 400, 22)
                ok.Text = "OK"
                ok.DialogResult = DialogResult.OK
                ok.SetBounds(250, 66, 75, 25)
                cancel.Text = "キャンセル"
                cancel.DialogResult = DialogResult.Cancel
                cancel.SetBounds(335, 66, 75, 25)
                f.Controls.AddRange(New Control() {lbl, txt, ok, cancel})
                f.AcceptButton = ok
                f.CancelButton = cancel
                If f.ShowDialog() <> DialogResult.OK Then Return -100
                Using k As RegistryKey = Registry.CurrentUser.CreateSubKey(RegKey)
                    k.SetValue(RegValue, txt.Text.Trim())
                End Using
                Return 0
            End Using
        End Function

        Public Function JVInit(sid As String) As Integer
            Return 0
        End Function

        ''' <summary>Opens the data files of dataspec newer than fromtime. -1 when there is none.</summary>
        Public Function JVOpen(dataspec As String, fromtime As String, [option] As Integer, ByRef readcount As Integer,
                               ByRef downloadcount As Integer, ByRef lastfiletimestamp As String) As Integer
            JVClose()
            Dim dir As String = Path.Combine(m_savepath, "data")
            If Not Directory.Exists(dir) Then Return -1
            Dim from As String = If(fromtime, "")
            If from.Length > 14 Then from = from.Substring(0, 14)
            Dim prefix As String = dataspec & "_"
            Dim found As New List(Of String)
            For Each f As String In Directory.GetFiles(dir, prefix & "*.txt")
                Dim n As String = Path.GetFileNameWithoutExtension(f)
                If Not n.StartsWith(prefix, StringComparison.Ordinal) Then Continue For
                Dim stamp As String = n.Substring(prefix.Length)
                If stamp.Length <> 14 OrElse Not IsDigits(stamp) Then Continue For
                If String.CompareOrdinal(stamp, from) > 0 Then found.Add(f)
            Next
            If found.Count = 0 Then Return -1
            found.Sort(Function(a, b) String.CompareOrdinal(Path.GetFileName(a), Path.GetFileName(b)))
            _files = found
            OpenFile(0)
            readcount = found.Count
            downloadcount = found.Count
            Dim last As String = Path.GetFileNameWithoutExtension(found(found.Count - 1))
            lastfiletimestamp = last.Substring(last.Length - 14)
            Return 0
        End Function

        ''' <summary>Opens the live-data file of dataspec and key. -1 when there is none.</summary>
        Public Function JVRTOpen(dataspec As String, key As String) As Integer
            JVClose()
            Dim f As String = Path.Combine(Path.Combine(m_savepath, "cache"), dataspec & "_" & key & ".txt")
            If Not File.Exists(f) Then Return -1
            _files = New List(Of String) From {f}
            OpenFile(0)
            Return 0
        End Function

        ''' <summary>Next record (length, bytes incl. CRLF); -1 on moving to the next file; 0 at the end.</summary>
        Public Function JVGets(ByRef buff As Byte(), size As Integer, ByRef filename As String) As Integer
            If _fileIdx < 0 Then Return 0
            If _recIdx < _records.Count Then
                buff = _records(_recIdx)
                _recIdx += 1
                filename = Path.GetFileName(_files(_fileIdx))
                Return buff.Length
            End If
            If _fileIdx + 1 >= _files.Count Then Return 0
            OpenFile(_fileIdx + 1)
            filename = Path.GetFileName(_files(_fileIdx))
            Return -1
        End Function

        ''' <summary>Skips the rest of the current file.</summary>
        Public Function JVSkip() As Integer
            If _records IsNot Nothing Then _recIdx = _records.Count
            Return 0
        End Function

        ''' <summary>Number of files ready: all open files, at once.</summary>
        Public Function JVStatus() As Integer
            Return _files.Count
        End Function

        Public Function JVClose() As Integer
            _files = New List(Of String)
            _fileIdx = -1
            _records = Nothing
            _recIdx = 0
            Return 0
        End Function

        ' Loads file i: splits its raw bytes on LF (dropping a CR before it), skips empty lines, appends CRLF.
        Private Sub OpenFile(i As Integer)
            _fileIdx = i
            _recIdx = 0
            _records = New List(Of Byte())
            Dim data As Byte() = File.ReadAllBytes(_files(i))
            Dim start As Integer = 0
            For p As Integer = 0 To data.Length
                If p < data.Length AndAlso data(p) <> 10 Then Continue For
                Dim len As Integer = p - start
                If len > 0 AndAlso data(start + len - 1) = 13 Then len -= 1
                If len > 0 Then
                    Dim rec(len + 1) As Byte
                    Array.Copy(data, start, rec, 0, len)
                    rec(len) = 13
                    rec(len + 1) = 10
                    _records.Add(rec)
                End If
                start = p + 1
            Next
        End Sub

        Private Shared Function IsDigits(s As String) As Boolean
            For Each c As Char In s
                If c < "0"c OrElse c > "9"c Then Return False
            Next
            Return True
        End Function

    End Class

End Namespace
