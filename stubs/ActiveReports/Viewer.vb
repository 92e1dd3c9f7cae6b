' Stand-in for the DataDynamics ActiveReports viewer: shows a Document's pages, one line a
' printed section with its shading, and its bookmarks as a tree.
Namespace Viewer

    Public Class Viewer
        Inherits UserControl

        Private ReadOnly mlvwPages As New ListView With {.Dock = DockStyle.Fill, .View = View.Details,
            .HeaderStyle = ColumnHeaderStyle.None, .FullRowSelect = True}
        Private ReadOnly mtvwBookmarks As New TreeView With {.Dock = DockStyle.Left, .Width = 300}
        Private mdocument As Document

        Public Sub New()
            mlvwPages.Columns.Add("", 3000)
            Controls.Add(mlvwPages)
            Controls.Add(mtvwBookmarks)
        End Sub

        Public Property Document As Document
            Get
                Return mdocument
            End Get
            Set(ByVal value As Document)
                mdocument = value
                mlvwPages.Items.Clear()
                mtvwBookmarks.Nodes.Clear()
                ' Each page is listed as a page-number row followed by one text row per printed
                ' section, unlike the ActiveReports viewer, which draws the laid-out pages.
                For intPage = 1 To value.Pages.Count
                    mlvwPages.Items.Add(New ListViewItem("- " & intPage & " -") With {.BackColor = SystemColors.ControlDark})
                    For Each line In value.Pages(intPage - 1)
                        mlvwPages.Items.Add(New ListViewItem(line.Text) With {.BackColor = line.BackColor})
                    Next
                Next
                For Each strBookmark In value.Bookmarks
                    Dim nodes = mtvwBookmarks.Nodes
                    For Each strLevel In strBookmark.Split("\"c)
                        Dim node = If(nodes(strLevel), nodes.Add(strLevel, strLevel))
                        nodes = node.Nodes
                    Next
                Next
                mtvwBookmarks.ExpandAll()
            End Set
        End Property
    End Class

End Namespace
