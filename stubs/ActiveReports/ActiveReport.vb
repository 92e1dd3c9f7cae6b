' Stand-in for the DataDynamics ActiveReports engine: only the members that MT0571 calls.
' It reads the stand-in's own plain XML layout and runs a report from its DataInitialize and
' FetchData events into a Document of pages of printed lines.

''' <summary>
''' A report: its sections and fields come from the layout; Run prints it into Document.
''' </summary>
Public Class ActiveReport
    ' Stands for the total page count until the last page is known.
    Private Const mstrTotalPage As String = vbNullChar
    Private msngPageHeight As Single
    Private msngY As Single
    Private mlstPage As List(Of DocumentLine)
    Private mdocument As New Document

    Public Event DataInitialize(ByVal sender As Object, ByVal e As EventArgs)
    Public Event FetchData(ByVal sender As Object, ByVal eArgs As FetchEventArgs)

    Public ReadOnly Property Sections As New SectionCollection
    Public ReadOnly Property Fields As New FieldCollection

    Public ReadOnly Property Document As Document
        Get
            Return mdocument
        End Get
    End Property

    Public Class FetchEventArgs
        Inherits EventArgs
        Public Property EOF As Boolean = True
    End Class

    ''' <summary>
    ''' Builds the sections and their controls, in file order, from the layout embedded in the
    ''' assembly of t under the resource name strName.
    ''' </summary>
    Public Sub LoadLayout(ByVal t As Type, ByVal strName As String)
        Dim xdoc = XDocument.Load(t.Assembly.GetManifestResourceStream(strName))
        msngPageHeight = Single.Parse(xdoc.Root.@PageHeight, Globalization.CultureInfo.InvariantCulture)
        For Each xSection In xdoc.Root.Elements
            Dim sec = CType(fncCreate(xSection), Section)
            sec.Report = Me
            For Each xControl In xSection.Elements
                sec.Controls.Add(CType(fncCreate(xControl), ReportControl))
            Next
            Sections.Add(sec)
        Next
    End Sub

    ' Creates the class an element names and sets each property its attributes name.
    Private Shared Function fncCreate(ByVal x As XElement) As Object
        Dim obj = Activator.CreateInstance(GetType(ActiveReport).Assembly.GetType(GetType(ActiveReport).Namespace & "." & x.Name.LocalName, True))
        For Each xAttr In x.Attributes
            Dim prop = obj.GetType.GetProperty(xAttr.Name.LocalName)
            prop.SetValue(obj, If(prop.PropertyType.IsEnum, [Enum].Parse(prop.PropertyType, xAttr.Value),
                                  Convert.ChangeType(xAttr.Value, prop.PropertyType, Globalization.CultureInfo.InvariantCulture)))
        Next
        Return obj
    End Function

    ''' <summary>
    ''' Raises DataInitialize once, then FetchData until EOF; starts a group whenever the grouped
    ''' field changes and prints a detail for every row, filling pages by section heights.
    ''' </summary>
    Public Sub Run()
        mdocument = New Document
        mlstPage = Nothing
        RaiseEvent DataInitialize(Me, EventArgs.Empty)
        subPrint(Sections.OfType(Of ReportHeader).FirstOrDefault)
        Dim secGroup = Sections.OfType(Of GroupHeader).FirstOrDefault
        Dim strGroup As String = Nothing
        Do
            Dim eArgs As New FetchEventArgs
            RaiseEvent FetchData(Me, eArgs)
            If eArgs.EOF Then Exit Do
            Dim strValue = If(secGroup Is Nothing, "", Convert.ToString(Fields(secGroup.DataField).Value))
            If strGroup Is Nothing OrElse strValue <> strGroup Then
                If strGroup IsNot Nothing Then subPrint(Sections.OfType(Of GroupFooter).FirstOrDefault)
                subPrint(secGroup)
                strGroup = strValue
            End If
            subPrint(Sections.OfType(Of Detail).FirstOrDefault)
        Loop
        If strGroup IsNot Nothing Then subPrint(Sections.OfType(Of GroupFooter).FirstOrDefault)
        subPrint(Sections.OfType(Of ReportFooter).FirstOrDefault)
        subPrint(Sections.OfType(Of PageFooter).FirstOrDefault)
        For Each lstPage In Document.Pages
            For Each line In lstPage
                For intI = 0 To line.Texts.Count - 1
                    If line.Texts(intI) = mstrTotalPage Then line.Texts(intI) = CStr(Document.Pages.Count)
                Next
            Next
        Next
    End Sub

    ' Binds the section's controls to the fields, formats it and prints it as one line, after
    ' the page footer and a new page with its page header when it does not fit.
    Private Sub subPrint(ByVal sec As Section)
        If sec Is Nothing Then Exit Sub
        Dim blnPageSection = TypeOf sec Is PageHeader OrElse TypeOf sec Is PageFooter
        Dim secFooter = Sections.OfType(Of PageFooter).FirstOrDefault
        If Not blnPageSection AndAlso (mlstPage Is Nothing OrElse
                msngY + sec.Height > msngPageHeight - If(secFooter Is Nothing, 0, secFooter.Height)) Then
            If mlstPage IsNot Nothing Then subPrint(secFooter)
            mlstPage = New List(Of DocumentLine)
            Document.Pages.Add(mlstPage)
            msngY = 0
            subPrint(Sections.OfType(Of PageHeader).FirstOrDefault)
        End If
        For Each ctl In sec.Controls.Where(Function(c) c.DataField <> "")
            ctl.Text = Convert.ToString(Fields(ctl.DataField).Value)
        Next
        If TypeOf sec Is Detail Then CType(sec, Detail).OnFormat()
        Dim line As New DocumentLine With {.BackColor = sec.BackColor}
        For Each ctl In sec.Controls.Where(Function(c) c.Visible AndAlso Not TypeOf c Is Line).OrderBy(Function(c) c.Top).ThenBy(Function(c) c.Left)
            Dim txt = TryCast(ctl, TextBox)
            If txt IsNot Nothing AndAlso txt.SummaryType = SummaryType.PageCount Then
                line.Texts.Add(If(txt.SummaryRunning = SummaryRunning.All, CStr(Document.Pages.Count), mstrTotalPage))
            Else
                line.Texts.Add(ctl.Text)
            End If
        Next
        If line.Texts.Count > 0 Then mlstPage.Add(line)
        msngY += sec.Height
    End Sub
End Class

Public Class FieldCollection
    Inherits ObjectModel.KeyedCollection(Of String, Field)

    Public Overloads Sub Add(ByVal strName As String)
        Add(New Field With {.Name = strName})
    End Sub

    Protected Overrides Function GetKeyForItem(ByVal item As Field) As String
        Return item.Name
    End Function
End Class

Public Class Field
    Public Property Name As String
    Public Property Value As Object
End Class

Public Class SectionCollection
    Inherits ObjectModel.KeyedCollection(Of String, Section)

    Protected Overrides Function GetKeyForItem(ByVal item As Section) As String
        Return item.Name
    End Function
End Class

Public MustInherit Class Section
    Friend Report As ActiveReport
    Public Property Name As String
    Public Property Height As Single
    Public Property BackColor As Color
    Public ReadOnly Property Controls As New List(Of ReportControl)
End Class

Public Class ReportHeader
    Inherits Section
End Class

Public Class PageHeader
    Inherits Section
End Class

Public Class GroupHeader
    Inherits Section
    ''' <summary>The field whose change starts a new group.</summary>
    Public Property DataField As String
End Class

Public Class Detail
    Inherits Section

    Public Event Format(ByVal sender As Object, ByVal e As EventArgs)

    Friend Sub OnFormat()
        RaiseEvent Format(Me, EventArgs.Empty)
    End Sub

    ''' <summary>Adds a bookmark; a backslash splits one level from the next.</summary>
    Public Sub AddBookmark(ByVal strText As String)
        Report.Document.Bookmarks.Add(strText)
    End Sub
End Class

Public Class GroupFooter
    Inherits Section
End Class

Public Class PageFooter
    Inherits Section
End Class

Public Class ReportFooter
    Inherits Section
End Class

Public MustInherit Class ReportControl
    Public Property Name As String
    Public Property Text As String = ""
    Public Property Visible As Boolean = True
    Public Property Left As Single
    Public Property Top As Single
    ''' <summary>The field whose value the control shows when its section prints.</summary>
    Public Property DataField As String = ""
End Class

Public Class Label
    Inherits ReportControl
End Class

Public Class TextBox
    Inherits ReportControl
    Public Property SummaryType As SummaryType
    Public Property SummaryRunning As SummaryRunning
End Class

Public Class Line
    Inherits ReportControl
End Class

Public Enum SummaryType
    None
    PageCount
End Enum

Public Enum SummaryRunning
    None
    All
End Enum

''' <summary>What a run printed: its pages, each a list of lines, and the bookmarks.</summary>
Public Class Document
    Public ReadOnly Property Pages As New List(Of List(Of DocumentLine))
    Public ReadOnly Property Bookmarks As New List(Of String)
End Class

''' <summary>One printed section: its visible controls' texts by position, and its back colour.</summary>
Public Class DocumentLine
    Public ReadOnly Property Texts As New List(Of String)
    Public Property BackColor As Color

    Public ReadOnly Property Text As String
        Get
            Return String.Join("  ", Texts)
        End Get
    End Property
End Class
