''' <summary>
''' Translates the texts of a form and of what it holds into the current UI culture, read from
''' Language.&lt;culture&gt;.txt in the program's folder, one "text=translation" a line. Where there
''' is no file or no entry, texts stay as they are.
''' </summary>
Public Class clsLanguage
    Public Event CultureInfoChanged()
    Private m_Culture As Globalization.CultureInfo
    Private ReadOnly Translations As New Dictionary(Of String, String)

    Public Sub New()
        Culture = Threading.Thread.CurrentThread.CurrentUICulture
    End Sub

    Public Property Culture() As Globalization.CultureInfo
        Get
            Return m_Culture
        End Get
        Set(ByVal value As Globalization.CultureInfo)
            m_Culture = value
            Translations.Clear()
            Dim file As String = IO.Path.Combine(Application.StartupPath, "Language." & value.Name & ".txt")
            If IO.File.Exists(file) Then
                For Each line As String In IO.File.ReadAllLines(file)
                    Dim equals As Integer = line.IndexOf("="c)
                    If equals > 0 Then Translations(line.Substring(0, equals)) = line.Substring(equals + 1)
                Next
            End If
            RaiseEvent CultureInfoChanged()
        End Set
    End Property

    ''' <summary>
    ''' The flags choose what is translated: the form's title, the controls' texts (not what the
    ''' user types), tool-strip items, menu items, list columns, tree nodes and tool tips.
    ''' </summary>
    Public Sub SmartReplaceAllObjectTextRecursively(ByVal obj As Object, ByVal Forms As Boolean, ByVal Controls As Boolean, ByVal ToolStripItems As Boolean, ByVal MenuItems As Boolean, ByVal ListColumns As Boolean, ByVal TreeNodes As Boolean, ByVal ToolTips As Boolean)
        Dim children As New List(Of Object)
        If TypeOf obj Is Control Then
            Dim ctl As Control = obj
            If If(TypeOf ctl Is Form, Forms, Controls AndAlso Not TypeOf ctl Is TextBoxBase) Then ctl.Text = Translate(ctl.Text)
            children.AddRange(ctl.Controls.Cast(Of Object))
            If TypeOf ctl Is ToolStrip Then children.AddRange(CType(ctl, ToolStrip).Items.Cast(Of Object))
            If TypeOf ctl Is TreeView AndAlso TreeNodes Then children.AddRange(CType(ctl, TreeView).Nodes.Cast(Of Object))
            If TypeOf ctl Is ListView AndAlso ListColumns Then
                For Each column As ColumnHeader In CType(ctl, ListView).Columns
                    column.Text = Translate(column.Text)
                Next
            End If
            If ctl.ContextMenuStrip IsNot Nothing Then children.Add(ctl.ContextMenuStrip)
            If ctl.ContextMenu IsNot Nothing Then children.Add(ctl.ContextMenu)
        ElseIf TypeOf obj Is ToolStripItem Then
            If ToolStripItems Then obj.Text = Translate(obj.Text)
            If ToolTips AndAlso obj.ToolTipText IsNot Nothing Then obj.ToolTipText = Translate(obj.ToolTipText)
            If TypeOf obj Is ToolStripDropDownItem Then children.AddRange(CType(obj, ToolStripDropDownItem).DropDownItems.Cast(Of Object))
        ElseIf TypeOf obj Is Menu Then
            If MenuItems AndAlso TypeOf obj Is MenuItem Then obj.Text = Translate(obj.Text)
            children.AddRange(CType(obj, Menu).MenuItems.Cast(Of Object))
        ElseIf TypeOf obj Is TreeNode Then
            obj.Text = Translate(obj.Text)
            children.AddRange(CType(obj, TreeNode).Nodes.Cast(Of Object))
        End If
        For Each child As Object In children
            SmartReplaceAllObjectTextRecursively(child, Forms, Controls, ToolStripItems, MenuItems, ListColumns, TreeNodes, ToolTips)
        Next
    End Sub

    Private Function Translate(ByVal Text As String) As String
        If Text IsNot Nothing AndAlso Translations.ContainsKey(Text) Then Return Translations(Text)
        Return Text
    End Function
End Class
