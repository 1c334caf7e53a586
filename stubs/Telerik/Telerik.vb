' Stand-in for Telerik UI for WinForms, which is not served here. It holds only the members that
' DorraTia calls, each built on the plain WinForms control that does the same work.
Namespace Telerik.WinControls

    Public Enum DisplayStyle
        None
        Text
        Image
        ImageAndText
    End Enum

    ''' <summary>The root of a control's element tree; the stand-in has no elements below it.</summary>
    Public Class RootRadElement
    End Class

End Namespace

Namespace Telerik.WinControls.UI

    ''' <summary>
    ''' This class derives from the WinForms TextBox, so every TextBox member and event is the plain
    ''' one. Telerik's RadTextBox is instead a RadControl that hosts its text box inside an element
    ''' tree.
    ''' </summary>
    Public Class RadTextBox
        Inherits TextBox
        Implements System.ComponentModel.ISupportInitialize

        Private ReadOnly fRoot As New RootRadElement()

        Public ReadOnly Property RootElement As RootRadElement
            Get
                Return fRoot
            End Get
        End Property

        ''' <summary>
        ''' BeginInit and EndInit do nothing here. Telerik's controls use this pair to hold back
        ''' layout and property work until designer initialization ends.
        ''' </summary>
        Public Sub BeginInit() Implements System.ComponentModel.ISupportInitialize.BeginInit
        End Sub
        Public Sub EndInit() Implements System.ComponentModel.ISupportInitialize.EndInit
        End Sub
    End Class

    Public Class RadButton
        Inherits Button
        Implements System.ComponentModel.ISupportInitialize

        Private fDisplayStyle As DisplayStyle = DisplayStyle.ImageAndText
        Private fImage As Image
        Private fPainting As Boolean

        ''' <summary>Image alone hides the text, Text alone hides the image.</summary>
        Public Property DisplayStyle As DisplayStyle
            Get
                Return fDisplayStyle
            End Get
            Set(value As DisplayStyle)
                fDisplayStyle = value
                MyBase.Image = If(value = DisplayStyle.Text OrElse value = DisplayStyle.None, Nothing, fImage)
                Invalidate()
            End Set
        End Property

        Public Property ImageAlignment As ContentAlignment
            Get
                Return ImageAlign
            End Get
            Set(value As ContentAlignment)
                ImageAlign = value
            End Set
        End Property

        ''' <summary>The image given; the button shows it unless DisplayStyle hides it.</summary>
        Public Shadows Property Image As Image
            Get
                Return fImage
            End Get
            Set(value As Image)
                fImage = value
                DisplayStyle = fDisplayStyle
            End Set
        End Property

        ''' <summary>Reads empty while the button paints and DisplayStyle hides the text.</summary>
        Public Overrides Property Text As String
            Get
                Return If(fPainting AndAlso (fDisplayStyle = DisplayStyle.Image OrElse fDisplayStyle = DisplayStyle.None), "", MyBase.Text)
            End Get
            Set(value As String)
                MyBase.Text = value
            End Set
        End Property

        Protected Overrides Sub OnPaint(e As PaintEventArgs)
            fPainting = True
            MyBase.OnPaint(e)
            fPainting = False
        End Sub

        Public Sub BeginInit() Implements System.ComponentModel.ISupportInitialize.BeginInit
        End Sub
        Public Sub EndInit() Implements System.ComponentModel.ISupportInitialize.EndInit
        End Sub
    End Class

    Public Class RadCheckBox
        Inherits CheckBox
        Implements System.ComponentModel.ISupportInitialize

        ''' <summary>None shows the box alone, without its text.</summary>
        Public Property DisplayStyle As DisplayStyle = DisplayStyle.ImageAndText
        Private fPainting As Boolean

        Public Property CheckAlignment As ContentAlignment
            Get
                Return CheckAlign
            End Get
            Set(value As ContentAlignment)
                CheckAlign = value
            End Set
        End Property

        Public Property TextAlignment As ContentAlignment
            Get
                Return TextAlign
            End Get
            Set(value As ContentAlignment)
                TextAlign = value
            End Set
        End Property

        ''' <summary>Reads empty while the box paints and DisplayStyle hides the text.</summary>
        Public Overrides Property Text As String
            Get
                Return If(fPainting AndAlso (DisplayStyle = DisplayStyle.None OrElse DisplayStyle = DisplayStyle.Image), "", MyBase.Text)
            End Get
            Set(value As String)
                MyBase.Text = value
            End Set
        End Property

        Protected Overrides Sub OnPaint(e As PaintEventArgs)
            fPainting = True
            MyBase.OnPaint(e)
            fPainting = False
        End Sub

        Public Sub BeginInit() Implements System.ComponentModel.ISupportInitialize.BeginInit
        End Sub
        Public Sub EndInit() Implements System.ComponentModel.ISupportInitialize.EndInit
        End Sub
    End Class

    Public Enum GridViewAutoSizeColumnsMode
        None
        Fill
    End Enum

    ''' <summary>The flat table view, the only view the stand-in draws.</summary>
    Public Class TableViewDefinition
    End Class

    ''' <summary>The grid's top template: each setting is passed to the grid it belongs to.</summary>
    Public Class MasterGridViewTemplate
        Implements System.ComponentModel.ISupportInitialize

        Private ReadOnly fGrid As RadGridView
        Private fAlternating As Boolean

        Friend Sub New(grid As RadGridView)
            fGrid = grid
        End Sub

        Public Property AllowAddNewRow As Boolean
            Get
                Return fGrid.AllowUserToAddRows
            End Get
            Set(value As Boolean)
                fGrid.AllowUserToAddRows = value
            End Set
        End Property

        Public Property AllowDeleteRow As Boolean
            Get
                Return fGrid.AllowUserToDeleteRows
            End Get
            Set(value As Boolean)
                fGrid.AllowUserToDeleteRows = value
            End Set
        End Property

        Public Property AllowEditRow As Boolean
            Get
                Return Not fGrid.ReadOnly
            End Get
            Set(value As Boolean)
                fGrid.ReadOnly = Not value
            End Set
        End Property

        Public Property AutoSizeColumnsMode As GridViewAutoSizeColumnsMode
            Get
                Return If(fGrid.AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.Fill, GridViewAutoSizeColumnsMode.Fill, GridViewAutoSizeColumnsMode.None)
            End Get
            Set(value As GridViewAutoSizeColumnsMode)
                fGrid.AutoSizeColumnsMode = If(value = GridViewAutoSizeColumnsMode.Fill, DataGridViewAutoSizeColumnsMode.Fill, DataGridViewAutoSizeColumnsMode.None)
            End Set
        End Property

        Public Property EnableAlternatingRowColor As Boolean
            Get
                Return fAlternating
            End Get
            Set(value As Boolean)
                fAlternating = value
                fGrid.AlternatingRowsDefaultCellStyle.BackColor = If(value, SystemColors.ControlLight, Color.Empty)
            End Set
        End Property

        ''' <summary>The stand-in has no grouping panel, so grouping is always off.</summary>
        Public Property EnableGrouping As Boolean

        Public Property ShowColumnHeaders As Boolean
            Get
                Return fGrid.ColumnHeadersVisible
            End Get
            Set(value As Boolean)
                fGrid.ColumnHeadersVisible = value
            End Set
        End Property

        ''' <summary>
        ''' The definition is only stored, and the grid stays a flat DataGridView. In Telerik,
        ''' assigning another definition changes how the rows are laid out.
        ''' </summary>
        Public Property ViewDefinition As TableViewDefinition

        Public Sub BeginInit() Implements System.ComponentModel.ISupportInitialize.BeginInit
        End Sub
        Public Sub EndInit() Implements System.ComponentModel.ISupportInitialize.EndInit
        End Sub
    End Class

    ''' <summary>
    ''' Rows, columns and cells here are the DataGridView ones. Telerik's RadGridView keeps them in
    ''' its own template and row classes instead.
    ''' </summary>
    Public Class RadGridView
        Inherits DataGridView

        Private ReadOnly fMaster As MasterGridViewTemplate

        Public Sub New()
            fMaster = New MasterGridViewTemplate(Me)
        End Sub

        Public ReadOnly Property MasterTemplate As MasterGridViewTemplate
            Get
                Return fMaster
            End Get
        End Property

        ''' <summary>True lets the grid show scroll bars when its rows or columns overflow.</summary>
        Public Property AutoScroll As Boolean
            Get
                Return ScrollBars <> ScrollBars.None
            End Get
            Set(value As Boolean)
                ScrollBars = If(value, ScrollBars.Both, ScrollBars.None)
            End Set
        End Property

        Public Property ShowRowHeaderColumn As Boolean
            Get
                Return RowHeadersVisible
            End Get
            Set(value As Boolean)
                RowHeadersVisible = value
            End Set
        End Property
    End Class

End Namespace
