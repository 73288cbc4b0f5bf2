' Stand-in for Excel's PageSetup object (Microsoft.Office.Interop.Excel): the header, footer and
' margins of an NPOI sheet, and its scaling. Header and footer keep Excel's "&" codes; margins are
' given in points.
Imports NPOI.SS.UserModel

Namespace Microsoft.Office.Interop.Excel

    Public Class PageSetup
        Private ReadOnly mSheet As ISheet

        Friend Sub New(sheet As ISheet)
            mSheet = sheet
        End Sub

        Public Property CenterHeader As String
            Get
                Return mSheet.Header.Center
            End Get
            Set(value As String)
                mSheet.Header.Center = value
            End Set
        End Property

        Public Property RightFooter As String
            Get
                Return mSheet.Footer.Right
            End Get
            Set(value As String)
                mSheet.Footer.Right = value
            End Set
        End Property

        Public Property RightMargin As Double
            Get
                Return mSheet.GetMargin(MarginType.RightMargin) * 72
            End Get
            Set(value As Double)
                mSheet.SetMargin(MarginType.RightMargin, value / 72)
            End Set
        End Property

        Public Property BottomMargin As Double
            Get
                Return mSheet.GetMargin(MarginType.BottomMargin) * 72
            End Get
            Set(value As Double)
                mSheet.SetMargin(MarginType.BottomMargin, value / 72)
            End Set
        End Property

        ''' <summary>The print scale in percent, or False when the sheet is fitted to FitToPagesWide x FitToPagesTall pages.</summary>
        Public Property Zoom As Object
            Get
                If mSheet.FitToPage Then Return False
                Return CInt(mSheet.PrintSetup.Scale)
            End Get
            Set(value As Object)
                If TypeOf value Is Boolean Then
                    mSheet.FitToPage = Not CBool(value)
                Else
                    mSheet.FitToPage = False
                    ' No range check is made here: Excel rejects a zoom outside 10 to 400 percent,
                    ' while this stub passes any value that fits a Short on to NPOI.
                    mSheet.PrintSetup.Scale = CShort(value)
                End If
            End Set
        End Property

        Public Property FitToPagesWide As Object
            Get
                Return CInt(mSheet.PrintSetup.FitWidth)
            End Get
            Set(value As Object)
                mSheet.PrintSetup.FitWidth = CShort(value)
            End Set
        End Property

        Public Property FitToPagesTall As Object
            Get
                Return CInt(mSheet.PrintSetup.FitHeight)
            End Get
            Set(value As Object)
                mSheet.PrintSetup.FitHeight = CShort(value)
            End Set
        End Property
    End Class

End Namespace
