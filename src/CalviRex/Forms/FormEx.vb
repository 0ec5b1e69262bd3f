' Base form that, on Load, restyles the child controls returned by SharedControl.GetChildControls.
' LabelEx instances flagged as default title, item name or required title get a rounded gradient
' look with fixed colors and a bold 12pt font. Every TabControl gets a 12pt font. Every
' DataGridView gets 9pt fonts, and its text columns get left cell padding. Each pass queries the
' controls afresh and returns at once in design mode. SharedInfo keeps a typed reference to the
' shared application object and also hands it to the base form.
Imports System.ComponentModel
Imports System.Drawing
Imports System.Windows.Forms
Imports Norroto.West.Core.Forms

Namespace CalviRex.Forms

Public Class FormEx
    Inherits FormExBase

    Public Sub New()
        MyBase.New()
    End Sub

    ''' <summary>
    ''' The passes run in a fixed order, and a later pass overwrites the properties an earlier one
    ''' set on the same label. Because IsDefaultTitleLabel defaults to True, a label also marked
    ''' IsNamesLabel or IsMustTitleLabel ends up with that later style. Controls added after Load
    ''' are left as they are unless a public per-label method is called for them.
    ''' </summary>
    Private Sub FormEx_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        'フォーム上に配置されている <標準タイトルラベル> にデフォルトのスタイルを適用します。
        SetDefaultTitleLabelProperty()

        '項目名のラベル
        SetNamesLabelProperty()

        '必須タイトルラベルをセット
        SetMustTitleLabelProperty()

        ''タブコントロールをセット
        SetTabControl()

        ''データグリッドコントロールを設定
        SetDataGridView()

    End Sub

    ''' <summary>
    ''' フォーム上に配置されている <標準タイトルラベル> にデフォルトのスタイルを適用します。
    ''' </summary>
    Public Sub SetDefaultTitleLabelProperty()

        ' In the designer this pass, like every other one, does nothing, so the form there shows
        ' its stored property values rather than these runtime styles.
        If Me.DesignMode Then Return

        '<標準タイトルラベル> を取得し
        Dim ctrlList = From d As LabelEx In Norroto.West.Core.Utility.SharedControl.GetChildControls(Me).OfType(Of LabelEx)() _
                    Where d.IsDefaultTitleLabel = True

        'デフォルトのスタイルを適用
        For Each lbl In ctrlList
            ' Hands each label to the single-label overload, so this style is defined in one place
            ' and can also be applied to labels created later.
            SetDefaultTitleLabelProperty(lbl)
        Next

    End Sub

    ''' <summary>
    ''' Applies the default title style to any LabelEx passed in without checking
    ''' IsDefaultTitleLabel. Passing Nothing throws at the first property assignment inside the With
    ''' block.
    ''' </summary>
    Public Sub SetDefaultTitleLabelProperty(ByVal lbl As LabelEx)

        If Me.DesignMode Then Return

        With lbl
            .LabelStyle = LabelEx.LabelStyleList.RoundRect
            .LabelFillMode = LabelEx.LabelFillModeList.WebGradation
            ' Adds 3 pixels of padding on the left only, so the text sits clear of the rounded
            ' edge.
            .Padding = New Padding(3, 0, 0, 0)
            '============ 以下表示設定項目
            .PatternForeColorA = Color.MediumBlue
            .PatternForeColorB = Color.MediumBlue
            .PatternForeColorC = Color.MediumBlue

            .PatternBackColorA = Color.LightCyan
            .PatternBackColorB = Color.FromArgb(174, 221, 249)
            .PatternBackColorC = Color.FromArgb(174, 221, 249)
            .PatternBackColorD = Color.FromArgb(174, 221, 249)

            .PatternBorderColorA = Color.DodgerBlue
            .PatternBorderColorB = Color.DodgerBlue
            .PatternBorderColorC = Color.DodgerBlue
            .PatternBorderColorD = Color.DodgerBlue

            .PatternBorderSizeA = 1
            .PatternBorderSizeB = 1

            .Font = New Font("MS UI Gothic", 12, FontStyle.Bold)

        End With

    End Sub

    ''' <summary>
    ''' <項目名タイトル>にデフォルトのスタイルを適用します。
    ''' </summary>
    Private Sub SetNamesLabelProperty()

        If Me.DesignMode Then Return

        ' Item-name labels are styled inline with no per-label overload, so a label of this kind
        ' created after Load cannot be given this style through a public method.
        Dim ctrlList = From d As LabelEx In Norroto.West.Core.Utility.SharedControl.GetChildControls(Me).OfType(Of LabelEx)() _
                    Where d.IsNamesLabel = True

        'デフォルトのスタイルを適用
        For Each lbl In ctrlList
            With lbl
                .LabelStyle = LabelEx.LabelStyleList.RoundRect
                .LabelFillMode = LabelEx.LabelFillModeList.WebGradation
                .Padding = New Padding(3, 0, 0, 0)
                '============ 以下表示設定項目
                .PatternForeColorA = Color.DarkSlateBlue
                .PatternForeColorB = Color.DarkSlateBlue
                .PatternForeColorC = Color.DarkSlateBlue

                .PatternBackColorA = Color.Linen
                .PatternBackColorB = Color.Bisque
                .PatternBackColorC = Color.Bisque
                .PatternBackColorD = Color.Bisque


                .PatternBorderColorA = Color.Orange
                .PatternBorderColorB = Color.DarkOrange
                .PatternBorderColorC = Color.DarkOrange
                .PatternBorderColorD = Color.DarkOrange

                .PatternBorderSizeA = 1
                .PatternBorderSizeB = 1

                .Font = New Font("MS UI Gothic", 12, FontStyle.Bold)

            End With
        Next

    End Sub

    ''' <summary>
    ''' <必須タイトルラベル> にデフォルトのスタイルを適用します。
    '''  </summary>
    Public Sub SetMustTitleLabelProperty()

        If Me.DesignMode Then Return

        Dim ctrlList = From d As LabelEx In Norroto.West.Core.Utility.SharedControl.GetChildControls(Me).OfType(Of LabelEx)() _
                    Where d.IsMustTitleLabel = True

        'デフォルトのスタイルを適用
        For Each lbl In ctrlList
            ' Same delegation as the default-title pass, so the required-title style is also
            ' defined in one place.
            SetMustTitleLabelProperty(lbl)
        Next

    End Sub

    ''' <summary>
    ''' <必須タイトルラベル> にデフォルトのスタイルを適用します。
    '''  </summary>
    Public Sub SetMustTitleLabelProperty(ByVal lbl As LabelEx)

        ' Uses the same shape and font as the default title style, with a blue fill. The fore
        ' colors end as White for A and Black for B and C.
        If Me.DesignMode Then Return

        With lbl
            .LabelStyle = LabelEx.LabelStyleList.RoundRect
            .LabelFillMode = LabelEx.LabelFillModeList.WebGradation
            .Padding = New Padding(3, 0, 0, 0)
            '============ 以下表示設定項目
            .PatternForeColorA = Color.White
            .PatternBackColorA = Color.SkyBlue
            .PatternBackColorB = Color.DodgerBlue
            .PatternBackColorC = Color.DodgerBlue
            .PatternBackColorD = Color.DodgerBlue

            .PatternBorderColorA = SystemColors.HotTrack
            .PatternBorderColorB = Color.MediumBlue
            .PatternBorderColorC = Color.MediumBlue
            .PatternBorderColorD = Color.MediumBlue

            .PatternBorderSizeA = 1
            .PatternBorderSizeB = 1

            .PatternForeColorA = Color.White
            .PatternForeColorB = Color.Black
            .PatternForeColorC = Color.Black

            .Font = New Font("MS UI Gothic", 12, FontStyle.Bold)

        End With

    End Sub


    ''' <summary>
    ''' Changes only the font, to 12pt MS UI Gothic, on every TabControl found. Tab appearance is
    ''' otherwise left alone.
    ''' </summary>
    Private Sub SetTabControl()

        If Me.DesignMode Then Return

        'タブコントロールを取得
        Dim ctrlList = From d In Norroto.West.Core.Utility.SharedControl.GetChildControls(Me).OfType(Of TabControl)() _
                    Select d

        'なんちゃってスタイル適用
        For Each d In ctrlList

            d.Font = New Font("MS UI Gothic", 12)

        Next

    End Sub


    ''' <summary>
    ''' For every DataGridView found, sets 9pt fonts on the headers and cells and gives text-box
    ''' columns a minimum left cell padding.
    ''' </summary>
    Private Sub SetDataGridView()

        If Me.DesignMode Then Return

        'データグリッドビューを取得
        Dim ctrlList = From d In Norroto.West.Core.Utility.SharedControl.GetChildControls(Me).OfType(Of DataGridView)() _
                    Select d

        'なんちゃってスタイル適用
        For Each d In ctrlList

            For i As Integer = 0 To d.Columns.Count - 1
                Dim xPadding As Padding = d.Columns(i).DefaultCellStyle.Padding
                ' Padding is a structure, so a changed copy has to be assigned back to the
                ' column's DefaultCellStyle.Padding for the change to take effect. The copy keeps
                ' the existing top, right and bottom values.
                Dim yPadding As New Padding(xPadding.Left, xPadding.Top, xPadding.Right, xPadding.Bottom)
                If TypeOf d.Columns(i) Is DataGridViewTextBoxColumn Then
                    ' Only a left padding of exactly 0 is raised, to 4. For example,
                    ' Padding(0,1,0,1) becomes Padding(4,1,0,1), while a column designed with Left
                    ' = 2 keeps 2. Columns that are not text-box columns are never changed.
                    If yPadding.Left = 0 Then
                        yPadding.Left = 4
                        d.Columns(i).DefaultCellStyle.Padding = yPadding
                    End If
                End If
            Next

            ' These fonts are set on the grid-level styles. A column whose own DefaultCellStyle
            ' sets a Font keeps that font, because column styles override the grid's in
            ' DataGridView style inheritance.
            d.ColumnHeadersDefaultCellStyle.Font = New Font("MS UI Gothic", 9)

            d.DefaultCellStyle.Font = New Font("MS UI Gothic", 9)

        Next

    End Sub

    ''' <summary>
    ''' Hides the base SharedInfo with the project's SharedInformation type, and Browsable(False)
    ''' keeps it out of the property grid. The setter writes both the local field and the base
    ''' property, so code reading either one sees the same object.
    ''' </summary>
    <Browsable(False)> _
    Public Overloads Property SharedInfo() As CalviRex.MyApplication.SharedInformation
        Get
            Return _sharedInfo
        End Get
        Set(ByVal value As CalviRex.MyApplication.SharedInformation)
            _sharedInfo = value
            MyBase.SharedInfo = value
        End Set
    End Property
    ''' <summary>
    ''' Stays Nothing until the caller assigns it, so code reading SharedInfo before that assignment
    ''' gets Nothing.
    ''' </summary>
    Private _sharedInfo As CalviRex.MyApplication.SharedInformation = Nothing

End Class

End Namespace
