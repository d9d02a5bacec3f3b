' Stand-in for CATIA, the CAD host that cannot run here: a plain model of the automation objects
' the program calls, compiled in only off Windows. The session (open documents, active one) is
' an XML file named by CATIA_SESSION; every object is a view on one element of it, and the file
' is written back when the program exits, so it shows what the commands did.
Namespace CatiaStub

    ''' <summary>An object of the session, kept in one XML element.</summary>
    Public Class Node
        Friend ReadOnly El As XElement
        Private Shared ReadOnly Known As New Dictionary(Of XElement, Node)

        Friend Sub New(el As XElement)
            Me.El = el
        End Sub

        ''' <summary>The one object of an element, made the first time it is asked for.</summary>
        Friend Shared Function Wrap(el As XElement) As Node
            If el Is Nothing Then Return Nothing
            Dim n As Node = Nothing
            If Known.TryGetValue(el, n) Then Return n
            Select Case el.Name.LocalName
                Case "ProductDocument" : n = New ProductDocument(el)
                Case "PartDocument" : n = New PartDocument(el)
                Case "DrawingDocument" : n = New DrawingDocument(el)
                Case "product", "instance" : n = New Product(el)
                Case "part" : n = New Part(el)
                Case "body" : n = New Body(el)
                Case "sheet" : n = New DrawingSheet(el)
                Case "view" : n = New DrawingView(el)
                Case "table" : n = New DrawingTable(el)
                Case "text", "cell" : n = New DrawingText(el)
                Case "property" : n = New StrParam(el)
                Case Else : n = New Node(el)
            End Select
            Known(el) = n
            Return n
        End Function

        Friend Function Num(attr As String) As Double
            Dim s = CStr(El.Attribute(attr))
            Return If(s Is Nothing, 0, Double.Parse(s, Globalization.CultureInfo.InvariantCulture))
        End Function

        ''' <summary>The open document named so, or Nothing.</summary>
        Friend Function FindDocument(name As String) As XElement
            Return El.Document.Root.Elements().FirstOrDefault(Function(d) CStr(d.Attribute("name")) = name)
        End Function

        Public Overridable Property Name As String
            Get
                Return CStr(El.Attribute("name"))
            End Get
            Set(value As String)
                El.SetAttributeValue("name", value)
            End Set
        End Property
    End Class

    ''' <summary>Child elements of one tag (every child where the tag is Nothing), by index from 1 or by name.</summary>
    Public Class NodeList
        Implements IEnumerable
        Friend ReadOnly Owner As XElement
        Friend ReadOnly Tag As String

        Friend Sub New(owner As XElement, tag As String)
            Me.Owner = owner
            Me.Tag = tag
        End Sub

        Friend Function Elements() As List(Of XElement)
            Return If(Tag Is Nothing, Owner.Elements(), Owner.Elements(Tag)).ToList()
        End Function

        Public ReadOnly Property Count As Integer
            Get
                Return Elements().Count
            End Get
        End Property

        ''' <summary>Raises, as the host does, for a name or index that is not there.</summary>
        Public Function Item(index As Object) As Object
            Dim found As XElement
            If TypeOf index Is String Then
                found = Elements().FirstOrDefault(Function(e) Node.Wrap(e).Name = CStr(index))
            Else
                found = Elements().ElementAtOrDefault(CInt(index) - 1)
            End If
            If found Is Nothing Then Throw New ArgumentException("The method Item failed: no item " & CStr(index))
            Return Node.Wrap(found)
        End Function

        Public Function GetItem(name As String) As Object
            Return Item(name)
        End Function

        Public ReadOnly Property Parent As Object
            Get
                Return Node.Wrap(Owner)
            End Get
        End Property

        ''' <summary>A new child element named after its kind and number, as the host names new objects.</summary>
        Friend Function AddNew(kind As String) As XElement
            Dim e As New XElement(Tag, New XAttribute("name", kind & "." & (Count + 1)))
            Owner.Add(e)
            Return e
        End Function

        ''' <summary>The child marked active="1", else the first.</summary>
        Friend Function Active() As XElement
            Return If(Elements().FirstOrDefault(Function(e) CStr(e.Attribute("active")) = "1"), Elements().First())
        End Function

        Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
            Return Elements().Select(Function(e) Node.Wrap(e)).ToList().GetEnumerator()
        End Function
    End Class

    Public Class Application
        ''' <summary>
        ''' The stub never reads this flag, unlike CATIA, where False suppresses file alert dialogs.
        ''' </summary>
        Public Property DisplayFileAlerts As Boolean = True
        Friend ReadOnly Session As XDocument

        ''' <summary>Loads the session file, and writes it back there when the program exits.</summary>
        Public Sub New(path As String)
            Session = XDocument.Load(path)
            AddHandler AppDomain.CurrentDomain.ProcessExit, Sub() Session.Save(path)
        End Sub

        Public ReadOnly Property Documents As Documents
            Get
                Return New Documents(Session.Root)
            End Get
        End Property

        Public ReadOnly Property ActiveDocument As Object
            Get
                Return Documents.Item(CStr(Session.Root.Attribute("active")))
            End Get
        End Property
    End Class

    Public Class Documents
        Inherits NodeList

        Friend Sub New(root As XElement)
            MyBase.New(root, Nothing)
        End Sub

        ''' <summary>A new product document, made the active one.</summary>
        Public Function Add(type As String) As Object
            Dim n = 1
            While Elements().Any(Function(d) CStr(d.Attribute("name")) = type & n & ".CAT" & type)
                n += 1
            End While
            Dim doc = NewDocument(type, type & n)
            Owner.SetAttributeValue("active", doc.Name)
            Return doc
        End Function

        ''' <summary>A new document named after its part number, with its root product (and a part's main body).</summary>
        Friend Function NewDocument(type As String, partNumber As String) As Node
            Dim e As New XElement(type & "Document", New XAttribute("name", partNumber & ".CAT" & type),
                                  New XElement("product", New XAttribute("partNumber", partNumber)))
            If type = "Part" Then e.Add(New XElement("part", New XElement("body", New XAttribute("name", "PartBody"), New XAttribute("main", "1"))))
            Owner.Add(e)
            Return Node.Wrap(e)
        End Function
    End Class

    Public Class Document
        Inherits Node
        Private mSelection As Selection

        Friend Sub New(el As XElement)
            MyBase.New(el)
        End Sub

        Public ReadOnly Property Selection As Selection
            Get
                If mSelection Is Nothing Then mSelection = New Selection(Me)
                Return mSelection
            End Get
        End Property

        Public ReadOnly Property Product As Product
            Get
                Dim p = El.Element("product")
                If p Is Nothing Then Throw New MissingMemberException("This document has no product")
                Return Wrap(p)
            End Get
        End Property

        ''' <summary>Writes the document to the path; it then bears that file's name, as do the links to it, and stays the active one.</summary>
        Public Sub SaveAs(path As String)
            Dim newName = IO.Path.GetFileName(path)
            El.Save(path)
            For Each link In El.Document.Descendants().Attributes("document").Where(Function(a) a.Value = Name).ToList()
                link.Value = newName
            Next
            If CStr(El.Document.Root.Attribute("active")) = Name Then El.Document.Root.SetAttributeValue("active", newName)
            Name = newName
        End Sub
    End Class

    Public Class ProductDocument
        Inherits Document
        Friend Sub New(el As XElement)
            MyBase.New(el)
        End Sub
    End Class

    Public Class PartDocument
        Inherits Document
        Friend Sub New(el As XElement)
            MyBase.New(el)
        End Sub

        Public ReadOnly Property Part As Part
            Get
                Return Wrap(El.Element("part"))
            End Get
        End Property
    End Class

    Public Class DrawingDocument
        Inherits Document
        Friend Sub New(el As XElement)
            MyBase.New(el)
        End Sub

        Public ReadOnly Property Sheets As Sheets
            Get
                Return New Sheets(El)
            End Get
        End Property

        Public ReadOnly Property DrawingRoot As DrawingDocument
            Get
                Return Me
            End Get
        End Property
    End Class

    ''' <summary>
    ''' A document's root product (element product) or an instance of another document's root
    ''' (element instance, attribute document). An instance's part number, children and properties
    ''' are those of the product it refers to.
    ''' </summary>
    Public Class Product
        Inherits Node

        Friend Sub New(el As XElement)
            MyBase.New(el)
        End Sub

        Private ReadOnly Property IsInstance As Boolean
            Get
                Return El.Name.LocalName = "instance"
            End Get
        End Property

        Friend ReadOnly Property Ref As XElement
            Get
                If Not IsInstance Then Return El
                Return FindDocument(CStr(El.Attribute("document"))).Element("product")
            End Get
        End Property

        ''' <summary>A root product is named after its part number until it is given a name.</summary>
        Public Overrides Property Name As String
            Get
                Return If(CStr(El.Attribute("name")), PartNumber)
            End Get
            Set(value As String)
                If IsInstance AndAlso El.Parent.Elements("instance").Any(Function(s) s IsNot El AndAlso CStr(s.Attribute("name")) = value) Then
                    Throw New ArgumentException("The name " & value & " is already used by another instance")
                End If
                El.SetAttributeValue("name", value)
            End Set
        End Property

        Public Property PartNumber As String
            Get
                Return CStr(Ref.Attribute("partNumber"))
            End Get
            Set(value As String)
                Ref.SetAttributeValue("partNumber", value)
            End Set
        End Property

        Public ReadOnly Property Products As Products
            Get
                Return New Products(Ref)
            End Get
        End Property

        Public ReadOnly Property UserRefProperties As Parameters
            Get
                Return New Parameters(Ref)
            End Get
        End Property

        Public ReadOnly Property ReferenceProduct As Product
            Get
                Return Wrap(Ref)
            End Get
        End Property

        ''' <summary>An instance's collection, or a root product's document.</summary>
        Public ReadOnly Property Parent As Object
            Get
                If IsInstance Then Return New Products(El.Parent)
                Return Wrap(El.Parent)
            End Get
        End Property

        ''' <summary>Design mode: every document of the session is loaded already.</summary>
        Public Sub ApplyWorkMode(mode As Integer)
        End Sub
    End Class

    Public Class Products
        Inherits NodeList

        Friend Sub New(owner As XElement)
            MyBase.New(owner, "instance")
        End Sub

        ''' <summary>A new Product or Part document with that part number, and its instance here.</summary>
        Public Function AddNewComponent(type As String, partNumber As String) As Object
            Call New Documents(Owner.Document.Root).NewDocument(type, partNumber)
            Dim n = 1
            While Elements().Any(Function(e) CStr(e.Attribute("name")) = partNumber & "." & n)
                n += 1
            End While
            Dim inst As New XElement("instance", New XAttribute("name", partNumber & "." & n),
                                     New XAttribute("document", partNumber & ".CAT" & type))
            Owner.Add(inst)
            Return Node.Wrap(inst)
        End Function
    End Class

    Public Class Parameters
        Inherits NodeList

        Friend Sub New(owner As XElement)
            MyBase.New(owner, "property")
        End Sub

        Public Function CreateString(name As String, value As String) As Object
            Dim e As New XElement("property", New XAttribute("name", name), New XAttribute("value", value))
            Owner.Add(e)
            Return Node.Wrap(e)
        End Function
    End Class

    Public Class StrParam
        Inherits Node
        Friend Sub New(el As XElement)
            MyBase.New(el)
        End Sub

        Public Property Value As String
            Get
                Return CStr(El.Attribute("value"))
            End Get
            Set(value As String)
                El.SetAttributeValue("value", value)
            End Set
        End Property
    End Class

    ''' <summary>What is picked in a document: the host's selection, with its search, copy and paste.</summary>
    Public Class Selection
        Private ReadOnly Doc As Document
        Private ReadOnly Picked As New List(Of Node)
        Private Shared Clipboard As New List(Of XElement)

        Friend Sub New(doc As Document)
            Me.Doc = doc
        End Sub

        Public Sub Add(o As Object)
            Picked.Add(DirectCast(o, Node))
        End Sub

        Public Sub Clear()
            Picked.Clear()
        End Sub

        Public ReadOnly Property Count As Integer
            Get
                Return Picked.Count
            End Get
        End Property

        Public Function Item(index As Integer) As SelectedElement
            Return New SelectedElement(Picked(index - 1))
        End Function

        Public ReadOnly Property VisProperties As VisProperties
            Get
                Return New VisProperties(Picked)
            End Get
        End Property

        ''' <summary>Removes the selected objects from the document.</summary>
        Public Sub Delete()
            For Each n In Picked
                n.El.Remove()
            Next
            Picked.Clear()
        End Sub

        ''' <summary>
        ''' "name=PATTERN,all" selects every object so named; "CATDrwSearch.2DGeometry.Name=PATTERN,all"
        ''' only lines. In a drawing the active sheet is searched, elsewhere the whole document.
        ''' </summary>
        Public Sub Search(query As String)
            ' Whatever follows the first "=", minus ",all", becomes a VB Like pattern. Other CATIA
            ' query forms, such as types, several criteria or other scopes, are not understood.
            ' Like also treats ?, # and brackets as wildcards, where CATIA's name search does not.
            Dim pattern = query.Substring(query.IndexOf("="c) + 1).Replace(",all", "")
            Dim scope = Doc.El
            If TypeOf Doc Is DrawingDocument Then scope = DirectCast(Doc, DrawingDocument).Sheets.ActiveSheet.El
            Dim geometryOnly = query.StartsWith("CATDrwSearch.2DGeometry")
            Picked.Clear()
            For Each e In scope.Descendants().Where(Function(d) d.Attribute("name") IsNot Nothing AndAlso d.Name.LocalName <> "cell")
                If (Not geometryOnly OrElse e.Name.LocalName = "line") AndAlso Wrap(e).Name Like pattern Then Picked.Add(Wrap(e))
            Next
        End Sub

        Private Shared Function Wrap(e As XElement) As Node
            Return Node.Wrap(e)
        End Function

        ''' <summary>
        ''' The interactive pick: here the user types the name of the product or instance to pick.
        ''' Blank or Cancel gives "Cancel"; a name in the active product tree is selected, "Normal".
        ''' </summary>
        Public Function SelectElement2(filter As Object, message As String, multi As Boolean) As String
            Dim answer = InputBox(message & vbNewLine & "(name of the instance to pick)", "CATIA")
            If answer = "" Then Return "Cancel"
            Dim hit = FindInTree(Doc.El.Element("product"), answer)
            If hit Is Nothing Then Return "Cancel"
            Picked.Clear()
            Picked.Add(hit)
            Return "Normal"
        End Function

        Private Function FindInTree(p As XElement, name As String) As Product
            Dim prod = DirectCast(Node.Wrap(p), Product)
            If prod.Name = name Then Return prod
            For Each child In prod.Ref.Elements("instance")
                Dim hit = FindInTree(child, name)
                If hit IsNot Nothing Then Return hit
            Next
            Return Nothing
        End Function

        Public Sub Copy()
            Clipboard = Picked.Select(Function(n) New XElement(n.El)).ToList()
        End Sub

        ''' <summary>Pastes the copied bodies into the selected part; "CATPrtResultWithOutLink" keeps no link to their source.</summary>
        Public Sub PasteSpecial(format As String)
            Dim target = Picked(0).El
            If target.Name.LocalName = "body" Then target = target.Parent
            For Each e In Clipboard
                ' The copy keeps the body's whole content, its shapes and sketches included.
                ' CATIA's paste as result without link gives a body holding only the resulting
                ' solid.
                Dim body As New XElement(e)
                body.SetAttributeValue("main", Nothing)
                body.SetAttributeValue("pasted", format)
                target.Add(body)
            Next
        End Sub
    End Class

    Public Class SelectedElement
        Public ReadOnly Property Value As Object

        Friend Sub New(value As Object)
            Me.Value = value
        End Sub
    End Class

    ''' <summary>Display properties of the selected objects, kept as attributes of their elements.</summary>
    Public Class VisProperties
        Private ReadOnly Picked As List(Of Node)

        Friend Sub New(picked As List(Of Node))
            Me.Picked = picked
        End Sub

        ''' <summary>1 for a hidden object, else 0.</summary>
        Public Sub GetShow(ByRef show As Object)
            show = If(Picked.Any(Function(n) CStr(n.El.Attribute("hidden")) = "1"), 1, 0)
        End Sub

        ''' <summary>
        ''' The inheritance argument is ignored. In CATIA it decides whether the width is also
        ''' applied to the children of the selected objects.
        ''' </summary>
        Public Sub SetRealWidth(width As Integer, inheritance As Integer)
            For Each n In Picked
                n.El.SetAttributeValue("width", width)
            Next
        End Sub

        Public Sub SetPick(pick As Integer)
            For Each n In Picked
                n.El.SetAttributeValue("pick", pick)
            Next
        End Sub
    End Class

    Public Class Part
        Inherits Node
        Friend Sub New(el As XElement)
            MyBase.New(el)
        End Sub

        Public ReadOnly Property Bodies As NodeList
            Get
                Return New NodeList(El, "body")
            End Get
        End Property

        Public ReadOnly Property MainBody As Body
            Get
                Return Wrap(If(El.Elements("body").FirstOrDefault(Function(b) CStr(b.Attribute("main")) = "1"), El.Element("body")))
            End Get
        End Property

        ''' <summary>
        ''' This stub's Update does nothing, unlike CATIA, where Update recomputes the part's
        ''' features.
        ''' </summary>
        Public Sub Update()
        End Sub
    End Class

    ''' <summary>A body and what it holds: shapes, sketches and geometrical sets.</summary>
    Public Class Body
        Inherits Node
        Friend Sub New(el As XElement)
            MyBase.New(el)
        End Sub

        Public ReadOnly Property Shapes As NodeList
            Get
                Return New NodeList(El, "shape")
            End Get
        End Property

        Public ReadOnly Property Sketches As NodeList
            Get
                Return New NodeList(El, "sketch")
            End Get
        End Property

        Public ReadOnly Property HybridBodies As NodeList
            Get
                Return New NodeList(El, "set")
            End Get
        End Property
    End Class

    Public Class Sheets
        Inherits NodeList
        Friend Sub New(owner As XElement)
            MyBase.New(owner, "sheet")
        End Sub

        Public ReadOnly Property ActiveSheet As DrawingSheet
            Get
                Return Node.Wrap(Active())
            End Get
        End Property
    End Class

    Public Class DrawingSheet
        Inherits Node
        Friend Sub New(el As XElement)
            MyBase.New(el)
        End Sub

        Public ReadOnly Property Views As DrawingViews
            Get
                Return New DrawingViews(El)
            End Get
        End Property

        Public Function GetPaperWidth() As Double
            Return Num("width")
        End Function

        Public Function GetPaperHeight() As Double
            Return Num("height")
        End Function

        ''' <summary>Refreshes the sheet's image: nothing to draw here.</summary>
        Public Sub Update()
        End Sub
    End Class

    Public Class DrawingViews
        Inherits NodeList
        Friend Sub New(owner As XElement)
            MyBase.New(owner, "view")
        End Sub

        ''' <summary>The view marked active, else the Main View.</summary>
        Public ReadOnly Property ActiveView As DrawingView
            Get
                Return Node.Wrap(Active())
            End Get
        End Property
    End Class

    ''' <summary>
    ''' A view: its tables, texts and lines; a projected view also its scale, origin on the sheet
    ''' (x, y), angle in radians, frame on the sheet (frame="xmin xmax ymin ymax"), projection
    ''' plane (plane="horizontal then vertical direction") and linked document.
    ''' </summary>
    Public Class DrawingView
        Inherits Node
        Friend Sub New(el As XElement)
            MyBase.New(el)
        End Sub

        Public ReadOnly Property Tables As DrawingTables
            Get
                Return New DrawingTables(El)
            End Get
        End Property

        Public ReadOnly Property Texts As DrawingTexts
            Get
                Return New DrawingTexts(El)
            End Get
        End Property

        Public ReadOnly Property GeometricElements As NodeList
            Get
                Return New NodeList(El, "line")
            End Get
        End Property

        Public ReadOnly Property Factory2D As Factory2D
            Get
                Return New Factory2D(Me)
            End Get
        End Property

        Public ReadOnly Property GenerativeBehavior As GenerativeBehavior
            Get
                Return New GenerativeBehavior(Me)
            End Get
        End Property

        Public ReadOnly Property Scale As Double
            Get
                Return If(El.Attribute("scale") Is Nothing, 1, Num("scale"))
            End Get
        End Property

        Public ReadOnly Property xAxisData As Double
            Get
                Return Num("x")
            End Get
        End Property

        Public ReadOnly Property yAxisData As Double
            Get
                Return Num("y")
            End Get
        End Property

        Public ReadOnly Property Angle As Double
            Get
                Return Num("angle")
            End Get
        End Property

        ''' <summary>Fills xmin, xmax, ymin, ymax of the view's frame on the sheet.</summary>
        Public Sub Size(values As Object)
            Dim parts = CStr(El.Attribute("frame")).Split(" "c)
            For i = 0 To 3
                values(i) = Double.Parse(parts(i), Globalization.CultureInfo.InvariantCulture)
            Next
        End Sub
    End Class

    Public Class GenerativeBehavior
        Private ReadOnly View As DrawingView

        Friend Sub New(view As DrawingView)
            Me.View = view
        End Sub

        ''' <summary>The root product of the document the view shows.</summary>
        Public ReadOnly Property Document As Object
            Get
                Return Node.Wrap(View.FindDocument(CStr(View.El.Attribute("document"))).Element("product"))
            End Get
        End Property

        ''' <summary>The horizontal and the vertical direction of the view, in model space.</summary>
        Public Sub GetProjectionPlane(ByRef x1 As Object, ByRef y1 As Object, ByRef z1 As Object, ByRef x2 As Object, ByRef y2 As Object, ByRef z2 As Object)
            Dim v = CStr(View.El.Attribute("plane")).Split(" "c).Select(Function(s) Double.Parse(s, Globalization.CultureInfo.InvariantCulture)).ToArray()
            x1 = v(0) : y1 = v(1) : z1 = v(2) : x2 = v(3) : y2 = v(4) : z2 = v(5)
        End Sub
    End Class

    Public Class Factory2D
        Private ReadOnly View As DrawingView

        Friend Sub New(view As DrawingView)
            Me.View = view
        End Sub

        Public Function CreateLine(x1 As Double, y1 As Double, x2 As Double, y2 As Double) As Object
            Dim e = View.GeometricElements.AddNew("Line")
            e.Add(New XAttribute("x1", x1), New XAttribute("y1", y1), New XAttribute("x2", x2), New XAttribute("y2", y2))
            Return Node.Wrap(e)
        End Function
    End Class

    Public Class DrawingTables
        Inherits NodeList
        Friend Sub New(owner As XElement)
            MyBase.New(owner, "table")
        End Sub

        Public Function Add(x As Double, y As Double, rows As Integer, columns As Integer, rowHeight As Double, columnWidth As Double) As Object
            Dim e = AddNew("Table")
            e.Add(New XAttribute("x", x), New XAttribute("y", y), New XAttribute("rows", rows), New XAttribute("columns", columns),
                  New XAttribute("rowHeight", rowHeight), New XAttribute("columnWidth", columnWidth))
            Return Node.Wrap(e)
        End Function
    End Class

    ''' <summary>A table or a text, placed on its view at X, Y.</summary>
    Public Class Placed
        Inherits Node
        Friend Sub New(el As XElement)
            MyBase.New(el)
        End Sub

        Public Property X As Double
            Get
                Return Num("x")
            End Get
            Set(value As Double)
                El.SetAttributeValue("x", value)
            End Set
        End Property

        Public Property Y As Double
            Get
                Return Num("y")
            End Get
            Set(value As Double)
                El.SetAttributeValue("y", value)
            End Set
        End Property
    End Class

    ''' <summary>A table: sizes, merges and cells are child elements (column, row, merge, cell).</summary>
    Public Class DrawingTable
        Inherits Placed
        Friend Sub New(el As XElement)
            MyBase.New(el)
        End Sub

        Public Property AnchorPoint As Integer
            Get
                Return CInt(Num("anchor"))
            End Get
            Set(value As Integer)
                El.SetAttributeValue("anchor", value)
            End Set
        End Property

        Public ReadOnly Property NumberOfRows As Integer
            Get
                Return CInt(Num("rows"))
            End Get
        End Property

        Public ReadOnly Property NumberOfColumns As Integer
            Get
                Return CInt(Num("columns"))
            End Get
        End Property

        Private Function Child(tag As String, index As Integer) As XElement
            Dim e = El.Elements(tag).FirstOrDefault(Function(c) CInt(c.Attribute("index")) = index)
            If e Is Nothing Then
                e = New XElement(tag, New XAttribute("index", index))
                El.Add(e)
            End If
            Return e
        End Function

        Public Sub SetColumnSize(column As Integer, size As Double)
            Child("column", column).SetAttributeValue("size", size)
        End Sub

        Public Sub SetRowSize(row As Integer, size As Double)
            Child("row", row).SetAttributeValue("size", size)
        End Sub

        Public Sub MergeCells(row As Integer, column As Integer, rows As Integer, columns As Integer)
            El.Add(New XElement("merge", New XAttribute("row", row), New XAttribute("column", column),
                                New XAttribute("rows", rows), New XAttribute("columns", columns)))
        End Sub

        Private Function Cell(row As Integer, column As Integer) As XElement
            Dim e = El.Elements("cell").FirstOrDefault(Function(c) CInt(c.Attribute("row")) = row AndAlso CInt(c.Attribute("column")) = column)
            If e Is Nothing Then
                e = New XElement("cell", New XAttribute("row", row), New XAttribute("column", column))
                El.Add(e)
            End If
            Return e
        End Function

        Public Sub SetCellString(row As Integer, column As Integer, text As String)
            Cell(row, column).Value = If(text, "")
        End Sub

        Public Function GetCellString(row As Integer, column As Integer) As String
            Return Cell(row, column).Value
        End Function

        Public Sub SetCellAlignment(row As Integer, column As Integer, alignment As Integer)
            Cell(row, column).SetAttributeValue("alignment", alignment)
        End Sub

        Public Function GetCellObject(row As Integer, column As Integer) As Object
            Return Wrap(Cell(row, column))
        End Function
    End Class

    Public Class DrawingTexts
        Inherits NodeList
        Friend Sub New(owner As XElement)
            MyBase.New(owner, "text")
        End Sub

        Public Function Add(text As String, x As Double, y As Double) As Object
            Dim e = AddNew("Text")
            e.Add(New XAttribute("x", x), New XAttribute("y", y), text)
            Return Node.Wrap(e)
        End Function
    End Class

    ''' <summary>A text of a view, or a table cell's text.</summary>
    Public Class DrawingText
        Inherits Placed
        Friend Sub New(el As XElement)
            MyBase.New(el)
        End Sub

        Public Property Text As String
            Get
                Return El.Value
            End Get
            Set(value As String)
                El.Value = If(value, "")
            End Set
        End Property

        Public Property AnchorPosition As Integer
            Get
                Return CInt(Num("anchor"))
            End Get
            Set(value As Integer)
                El.SetAttributeValue("anchor", value)
            End Set
        End Property

        Public Property Angle As Double
            Get
                Return Num("angle")
            End Get
            Set(value As Double)
                El.SetAttributeValue("angle", value)
            End Set
        End Property

        ''' <summary>
        ''' Start and length are ignored, and one size is kept for the whole text. CATIA applies the
        ''' size to the given character range.
        ''' </summary>
        Public Sub SetFontSize(start As Integer, length As Integer, size As Double)
            El.SetAttributeValue("fontSize", size)
        End Sub
    End Class

End Namespace
