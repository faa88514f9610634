' Stands in for Microsoft.VisualBasic.Compatibility.dll (namespace
' Microsoft.VisualBasic.Compatibility.VB6), the VB6 upgrade support library that Mono does not
' ship. Only what the program calls is here: the Support module (Format, GetItemData,
' SetItemData, TwipsToPixelsX/Y), MouseButtonConstants, and the DriveListBox, DirListBox and
' FileListBox controls, which list the real drives, folders and files of this machine. Where
' there are no drive letters (Mono on Linux) the "drives" are the mount points that
' Environment.GetLogicalDrives gives, such as "/", and "\" in a path set here is read as "/".
Imports System.IO

Namespace Global.Microsoft.VisualBasic.Compatibility.VB6

    Public Enum MouseButtonConstants
        LeftButton = 1
        RightButton = 2
    End Enum

    Public Module Support

        ' VB6's Format; the callers pass a number, a string or a date with a VB style such as
        ' "00", "currency" or "yyyy-MM-dd", which the runtime's Format handles the same way.
        Public Function Format(ByVal Expression As Object, Optional ByVal Style As String = "") As String
            Return Strings.Format(Expression, Style)
        End Function

        ' The item data rides with the list item itself: SetItemData swaps the item for a
        ' DataItem that shows the same text, so the number stays with its row when the list is
        ' sorted or rows are removed. A row never given one reads 0. Putting a new item in a
        ' row through Items(i) = x drops its item data, as that row holds a new object.
        Public Sub SetItemData(ByVal ListBox As ListBox, ByVal Index As Integer, ByVal ItemData As Integer)
            Dim item As Object = ListBox.Items(Index)
            If TypeOf item Is DataItem Then
                DirectCast(item, DataItem).Data = ItemData
            Else
                ' Mono drops a CheckedListBox row's tick when the row's item is replaced, so it is
                ' put back (which raises ItemCheck, as ticking it would).
                Dim box As CheckedListBox = TryCast(ListBox, CheckedListBox)
                Dim state As CheckState
                If box IsNot Nothing Then state = box.GetItemCheckState(Index)
                ListBox.Items(Index) = New DataItem(item, ItemData)
                If box IsNot Nothing AndAlso box.GetItemCheckState(Index) <> state Then box.SetItemCheckState(Index, state)
            End If
        End Sub

        Public Function GetItemData(ByVal ListBox As ListBox, ByVal Index As Integer) As Integer
            Dim item As DataItem = TryCast(ListBox.Items(Index), DataItem)
            If item Is Nothing Then Return 0
            Return item.Data
        End Function

        ' 1440 twips to the inch, at the screen's resolution.
        Public Function TwipsToPixelsX(ByVal X As Double) As Double
            Using g As Graphics = Graphics.FromHwnd(IntPtr.Zero)
                Return X * g.DpiX / 1440
            End Using
        End Function

        Public Function TwipsToPixelsY(ByVal Y As Double) As Double
            Using g As Graphics = Graphics.FromHwnd(IntPtr.Zero)
                Return Y * g.DpiY / 1440
            End Using
        End Function

    End Module

    ' A list item carrying item data. It converts, compares and shows as its text, so code that
    ' reads Items(i) as a string still gets the text.
    Friend Class DataItem
        Implements IConvertible

        Public ReadOnly Item As Object
        Public Data As Integer

        Public Sub New(ByVal item As Object, ByVal data As Integer)
            Me.Item = item
            Me.Data = data
        End Sub

        Public Overrides Function ToString() As String
            Return Convert.ToString(Item)
        End Function

        ' Lets late-bound comparisons such as Items(i) = "text" compare the text.
        Public Shared Widening Operator CType(ByVal x As DataItem) As String
            Return x.ToString()
        End Operator

        Public Function GetTypeCode() As TypeCode Implements IConvertible.GetTypeCode
            Return TypeCode.String
        End Function

        Public Overloads Function ToString(ByVal provider As IFormatProvider) As String Implements IConvertible.ToString
            Return ToString()
        End Function

        Public Function ToBoolean(ByVal provider As IFormatProvider) As Boolean Implements IConvertible.ToBoolean
            Return Convert.ToBoolean(ToString(), provider)
        End Function

        Public Function ToChar(ByVal provider As IFormatProvider) As Char Implements IConvertible.ToChar
            Return Convert.ToChar(ToString(), provider)
        End Function

        Public Function ToSByte(ByVal provider As IFormatProvider) As SByte Implements IConvertible.ToSByte
            Return Convert.ToSByte(ToString(), provider)
        End Function

        Public Function ToByte(ByVal provider As IFormatProvider) As Byte Implements IConvertible.ToByte
            Return Convert.ToByte(ToString(), provider)
        End Function

        Public Function ToInt16(ByVal provider As IFormatProvider) As Short Implements IConvertible.ToInt16
            Return Convert.ToInt16(ToString(), provider)
        End Function

        Public Function ToUInt16(ByVal provider As IFormatProvider) As UShort Implements IConvertible.ToUInt16
            Return Convert.ToUInt16(ToString(), provider)
        End Function

        Public Function ToInt32(ByVal provider As IFormatProvider) As Integer Implements IConvertible.ToInt32
            Return Convert.ToInt32(ToString(), provider)
        End Function

        Public Function ToUInt32(ByVal provider As IFormatProvider) As UInteger Implements IConvertible.ToUInt32
            Return Convert.ToUInt32(ToString(), provider)
        End Function

        Public Function ToInt64(ByVal provider As IFormatProvider) As Long Implements IConvertible.ToInt64
            Return Convert.ToInt64(ToString(), provider)
        End Function

        Public Function ToUInt64(ByVal provider As IFormatProvider) As ULong Implements IConvertible.ToUInt64
            Return Convert.ToUInt64(ToString(), provider)
        End Function

        Public Function ToSingle(ByVal provider As IFormatProvider) As Single Implements IConvertible.ToSingle
            Return Convert.ToSingle(ToString(), provider)
        End Function

        Public Function ToDouble(ByVal provider As IFormatProvider) As Double Implements IConvertible.ToDouble
            Return Convert.ToDouble(ToString(), provider)
        End Function

        Public Function ToDecimal(ByVal provider As IFormatProvider) As Decimal Implements IConvertible.ToDecimal
            Return Convert.ToDecimal(ToString(), provider)
        End Function

        Public Function ToDateTime(ByVal provider As IFormatProvider) As Date Implements IConvertible.ToDateTime
            Return Convert.ToDateTime(ToString(), provider)
        End Function

        Public Function ToType(ByVal conversionType As Type, ByVal provider As IFormatProvider) As Object Implements IConvertible.ToType
            Return Convert.ChangeType(ToString(), conversionType, provider)
        End Function
    End Class

    ' Normalises a folder path the way the three list boxes take it: "\" is read as the
    ' separator where that is "/" (unless a folder has that very name), and the path is made
    ' full, without a trailing separator except at a root.
    Friend NotInheritable Class FolderPath
        Public Shared Function Normalise(ByVal value As String) As String
            Dim p As String = value
            If Path.DirectorySeparatorChar = "/"c AndAlso Not Directory.Exists(p) Then p = p.Replace("\"c, "/"c)
            p = Path.GetFullPath(p)
            If p.Length > Path.GetPathRoot(p).Length Then p = p.TrimEnd(Path.DirectorySeparatorChar)
            If Not Directory.Exists(p) Then Throw New DirectoryNotFoundException("Path not found")
            Return p
        End Function
    End Class

    ' The drives of the machine, e.g. "c:" or, on Linux, "/" and the other mount points.
    Public Class DriveListBox
        Inherits ComboBox

        Public Sub New()
            DropDownStyle = ComboBoxStyle.DropDownList
            For Each d As String In Environment.GetLogicalDrives()
                If d.Length >= 2 AndAlso d(1) = ":"c Then d = d.Substring(0, 2).ToLowerInvariant()
                Items.Add(d)
            Next
            SelectedIndex = DriveIndex(Directory.GetCurrentDirectory())
        End Sub

        ' Setting it to a drive letter ("A"), a drive ("c:") or any path on a drive selects that
        ' drive and raises SelectedIndexChanged; a drive the machine lacks is an error.
        Public Property Drive() As String
            Get
                If SelectedIndex < 0 Then Return ""
                Return Items(SelectedIndex).ToString()
            End Get
            Set(ByVal value As String)
                Dim i As Integer = DriveIndex(value)
                If i < 0 Then Throw New IOException("Device unavailable")
                SelectedIndex = i
            End Set
        End Property

        ' The drive that holds the path: by letter where drives have letters, otherwise the
        ' longest mount point the path starts with.
        Private Function DriveIndex(ByVal value As String) As Integer
            Dim best As Integer = -1
            For i As Integer = 0 To Items.Count - 1
                Dim d As String = Items(i).ToString()
                Dim hit As Boolean
                If d.Length = 2 AndAlso d(1) = ":"c Then
                    hit = value.Length > 0 AndAlso Char.ToLowerInvariant(value(0)) = d(0)
                Else
                    hit = value = d OrElse value.StartsWith(d.TrimEnd("/"c) & "/")
                End If
                If hit AndAlso (best < 0 OrElse d.Length > Items(best).ToString().Length) Then best = i
            Next
            Return best
        End Function
    End Class

    ' The folder tree down to Path, indented, followed by Path's subfolders. Double-clicking a
    ' row opens that folder before MouseDoubleClick is raised.
    Public Class DirListBox
        Inherits ListBox

        Private m_Path As String
        Private ReadOnly folders As New List(Of String)

        Public Event Change As EventHandler

        Public Sub New()
            m_Path = Directory.GetCurrentDirectory()
            Fill(m_Path)
        End Sub

        ' Setting it lists the folder and raises Change; a folder that does not exist is an
        ' error.
        Public Property Path() As String
            Get
                Return m_Path
            End Get
            Set(ByVal value As String)
                Dim p As String = FolderPath.Normalise(value)
                Fill(p)
                m_Path = p
                RaiseEvent Change(Me, EventArgs.Empty)
            End Set
        End Property

        ' Reads the folder again, e.g. after a subfolder was made.
        Public Overrides Sub Refresh()
            Fill(m_Path)
            MyBase.Refresh()
        End Sub

        Protected Overrides Sub OnMouseDoubleClick(ByVal e As MouseEventArgs)
            Dim i As Integer = IndexFromPoint(e.Location)
            If i >= 0 Then Path = folders(i)
            MyBase.OnMouseDoubleClick(e)
        End Sub

        Private Sub Fill(ByVal p As String)
            Dim chain As New List(Of String)
            Dim d As DirectoryInfo = New DirectoryInfo(p)
            Do While d IsNot Nothing
                chain.Insert(0, d.FullName)
                d = d.Parent
            Loop
            Dim subs As String() = Directory.GetDirectories(p)
            Array.Sort(subs, StringComparer.OrdinalIgnoreCase)
            BeginUpdate()
            Items.Clear()
            folders.Clear()
            For i As Integer = 0 To chain.Count - 1
                Dim name As String = IO.Path.GetFileName(chain(i))
                If name = "" Then name = chain(i)
                Items.Add(Space(2 * i) & name)
                folders.Add(chain(i))
            Next
            For Each s As String In subs
                Items.Add(Space(2 * chain.Count) & IO.Path.GetFileName(s))
                folders.Add(s)
            Next
            SelectedIndex = chain.Count - 1
            EndUpdate()
        End Sub
    End Class

    ' The names (without folder) of the files in Path that match Pattern ("*.*" or several
    ' patterns joined by ";"), sorted. Hidden and system files are left out, and read-only
    ' files too unless ReadOnly is True (the default).
    Public Class FileListBox
        Inherits ListBox

        Private m_Path As String
        Private m_Pattern As String = "*.*"
        Private m_ReadOnly As Boolean = True

        Public Sub New()
            m_Path = Directory.GetCurrentDirectory()
            Fill()
        End Sub

        Public Property Path() As String
            Get
                Return m_Path
            End Get
            Set(ByVal value As String)
                m_Path = FolderPath.Normalise(value)
                Fill()
            End Set
        End Property

        Public Property Pattern() As String
            Get
                Return m_Pattern
            End Get
            Set(ByVal value As String)
                m_Pattern = value
                Fill()
            End Set
        End Property

        Public Property [ReadOnly]() As Boolean
            Get
                Return m_ReadOnly
            End Get
            Set(ByVal value As Boolean)
                m_ReadOnly = value
                Fill()
            End Set
        End Property

        ' Reads the folder again.
        Public Overrides Sub Refresh()
            Fill()
            MyBase.Refresh()
        End Sub

        Private Sub Fill()
            Dim names As New List(Of String)
            Dim skip As FileAttributes = FileAttributes.Hidden Or FileAttributes.System
            If Not m_ReadOnly Then skip = skip Or FileAttributes.ReadOnly
            For Each pat As String In m_Pattern.Split(";"c)
                For Each f As String In Directory.GetFiles(m_Path, pat.Trim())
                    Dim name As String = IO.Path.GetFileName(f)
                    If (File.GetAttributes(f) And skip) = 0 AndAlso Not names.Contains(name) Then names.Add(name)
                Next
            Next
            names.Sort(StringComparer.OrdinalIgnoreCase)
            BeginUpdate()
            Items.Clear()
            For Each name As String In names
                Items.Add(name)
            Next
            EndUpdate()
        End Sub
    End Class

End Namespace
