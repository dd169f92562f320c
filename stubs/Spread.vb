' Stand-in for the spreadsheet grid ActiveX control (AxFPSpread / FPSpread), which can't be had here.
' SKELETON: members only, to be completed.
Namespace FPSpread
    Public Enum PrintOrientationConstants
        PrintOrientationDefault = 0
        PrintOrientationPortrait = 1
        PrintOrientationLandscape = 2
    End Enum
    Public Enum TypeHAlignConstants
        TypeHAlignLeft = 0
        TypeHAlignRight = 1
        TypeHAlignCenter = 2
    End Enum
    Public Enum TypeVAlignConstants
        TypeVAlignTop = 0
        TypeVAlignCenter = 1
        TypeVAlignBottom = 2
    End Enum
End Namespace

Namespace AxFPSpread
    Public Class _DSpreadEvents_EditChangeEvent
        Public col, row As Integer
        Public Sub New(ByVal col As Integer, ByVal row As Integer)
            Me.col = col : Me.row = row
        End Sub
    End Class
    Public Class _DSpreadEvents_ClickEvent
        Public col, row As Integer
        Public Sub New(ByVal col As Integer, ByVal row As Integer)
            Me.col = col : Me.row = row
        End Sub
    End Class
    Public Class _DSpreadEvents_ChangeEvent
        Public col, row As Integer
        Public Sub New(ByVal col As Integer, ByVal row As Integer)
            Me.col = col : Me.row = row
        End Sub
    End Class
    Public Class _DSpreadEvents_ButtonClickedEvent
        Public col, row As Integer, buttonDown As Short
        Public Sub New(ByVal col As Integer, ByVal row As Integer, ByVal buttonDown As Short)
            Me.col = col : Me.row = row : Me.buttonDown = buttonDown
        End Sub
    End Class
    Public Class _DSpreadEvents_AdvanceEvent
        Public advanceNext As Boolean
        Public Sub New(ByVal advanceNext As Boolean)
            Me.advanceNext = advanceNext
        End Sub
    End Class

    Public Class SpreadBase
        Inherits UserControl
        Public Property RowHeight(ByVal row As Integer) As Double
            Get
                Return 12.75
            End Get
            Set(ByVal value As Double)
            End Set
        End Property
    End Class

    Public Class AxvaSpread
        Inherits SpreadBase
        Implements System.ComponentModel.ISupportInitialize

        Public Event EditChange(ByVal sender As Object, ByVal e As _DSpreadEvents_EditChangeEvent)
        Public Event ClickEvent(ByVal sender As Object, ByVal e As _DSpreadEvents_ClickEvent)
        Public Event ButtonClicked(ByVal sender As Object, ByVal e As _DSpreadEvents_ButtonClickedEvent)
        Public Event Change(ByVal sender As Object, ByVal e As _DSpreadEvents_ChangeEvent)
        Public Event Advance(ByVal sender As Object, ByVal e As _DSpreadEvents_AdvanceEvent)

        Public Property OcxState As AxHost.State
        Public Property Col As Integer
        Public Property Row As Integer
        Public Property ActiveRow As Integer
        Public Property ActiveCol As Integer
        Public Property MaxRows As Integer
        Public Property MaxCols As Integer
        Public Property Lock As Boolean
        Public Shadows Property BackColor As Color
        Public Property TypeHAlign As FPSpread.TypeHAlignConstants
        Public Property TypeVAlign As FPSpread.TypeVAlignConstants
        Public Property TypeEditMultiLine As Boolean
        Public Property PrintHeader As String
        Public Property PrintMarginTop As Integer
        Public Property PrintMarginLeft As Integer
        Public Property PrintOrientation As FPSpread.PrintOrientationConstants

        Public ReadOnly Property Value As String
            Get
                Return ""
            End Get
        End Property
        Public Sub SetText(ByVal col As Integer, ByVal row As Integer, ByVal value As Object)
        End Sub
        Public Sub ClearRange(ByVal col As Integer, ByVal row As Integer, ByVal col2 As Integer, ByVal row2 As Integer, ByVal dataOnly As Boolean)
        End Sub
        Public Sub AddCellSpan(ByVal col As Integer, ByVal row As Integer, ByVal numCols As Integer, ByVal numRows As Integer)
        End Sub
        Public Sub InsertRows(ByVal row As Integer, ByVal count As Integer)
        End Sub
        Public Shadows Sub set_RowHeight(ByVal row As Integer, ByVal height As Double)
            RowHeight(row) = height
        End Sub
        Public Sub set_ColWidth(ByVal col As Integer, ByVal width As Double)
        End Sub
        Public Sub PrintSheet()
        End Sub
        Public Sub BeginInit() Implements System.ComponentModel.ISupportInitialize.BeginInit
        End Sub
        Public Sub EndInit() Implements System.ComponentModel.ISupportInitialize.EndInit
        End Sub
    End Class
End Namespace
