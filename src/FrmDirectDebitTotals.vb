''' <summary>
''' Shows direct debit totals handed in by a caller. The caller sets the Decimal properties, and
''' each property only stores into or returns its backing field. The Load handler then formats those
''' values into text boxes. Because the values are read only once, during Load, they must be set
''' before the form is shown, and later changes do not reach the screen. Three boxes show an
''' allocated plus unallocated sum rather than a single property, so some stored values never appear
''' on their own. The remaining handlers only close the form or change the close button's hover
''' colours.
''' </summary>
Public Class FrmDirectDebitTotals

    ''' <summary>
    ''' Backing fields start at 0, so any property the caller leaves unset is displayed as a zero
    ''' amount.
    ''' </summary>
    Private _decPaidAllocated As Decimal
    Private _decPaidUnallocated As Decimal
    Private _decUnPaidAllocated As Decimal
    Private _decUnpaidUnallocated As Decimal
    Private _decRepresentedAllocated As Decimal
    Private _decRepresentedUnallocated As Decimal
    Private _decRepresentedUnpaidAllocated As Decimal
    Private _decRepresentedUnpaidUnallocated As Decimal
    Private _decIndemnityClaimedAllocated As Decimal
    Private _decIndemnityClaimedUnallocated As Decimal

    Public Property decPaidAllocated As Decimal
        Get

            Return _decPaidAllocated

        End Get
        Set(ByVal Value As Decimal)

            _decPaidAllocated = Value

        End Set
    End Property

    Public Property decPaidUnAllocated As Decimal
        Get

            Return _decPaidUnallocated

        End Get
        Set(ByVal Value As Decimal)

            _decPaidUnallocated = Value

        End Set

    End Property

    Public Property decUnPaidAllocated As Decimal
        Get

            Return _decUnpaidAllocated

        End Get
        Set(ByVal Value As Decimal)

            _decUnpaidAllocated = Value

        End Set
    End Property

    Public Property decUnPaidUnAllocated As Decimal
        Get

            Return _decUnpaidUnallocated

        End Get
        Set(ByVal Value As Decimal)

            _decUnpaidUnallocated = Value

        End Set
    End Property
    Public Property decRepresentedAllocated As Decimal
        Get

            Return _decRepresentedAllocated

        End Get
        Set(ByVal Value As Decimal)

            _decRepresentedAllocated = Value

        End Set
    End Property

    Public Property decRepresentedUnAllocated As Decimal
        Get

            Return _decRepresentedUnallocated

        End Get
        Set(ByVal Value As Decimal)

            _decRepresentedUnallocated = Value

        End Set
    End Property
    Public Property decRepresentedUnPaidUnAllocated As Decimal
        Get

            Return _decRepresentedUnpaidUnallocated

        End Get
        Set(ByVal Value As Decimal)

            _decRepresentedUnpaidUnallocated = Value

        End Set
    End Property

    Public Property decRepresentedUnPaidAllocated As Decimal
        Get

            Return _decRepresentedUnpaidAllocated

        End Get
        Set(ByVal Value As Decimal)

            _decRepresentedUnpaidAllocated = Value

        End Set
    End Property

    Public Property decIndemnityClaimedAllocated As Decimal
        Get

            Return _decIndemnityClaimedAllocated

        End Get
        Set(ByVal Value As Decimal)

            _decIndemnityClaimedAllocated = Value

        End Set
    End Property

    Public Property decIndemnityClaimedUnAllocated As Decimal
        Get

            Return _decIndemnityClaimedUnallocated

        End Get
        Set(ByVal Value As Decimal)

            _decIndemnityClaimedUnallocated = Value

        End Set
    End Property

    Private Sub BtnClose_Click(sender As Object, e As EventArgs) Handles BtnClose.Click

        Me.Close()

    End Sub

    ''' <summary>
    ''' Runs once when the form first loads. With the pattern below, 1234567.5 becomes
    ''' "1,234,567.50" using the current culture's grouping and decimal symbols, while 0 becomes
    ''' ".00" because the # placeholders suppress a leading zero.
    ''' </summary>
    Private Sub FrmDirectDebitTotals_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        TxtPaidAllocated.Text = Format(decPaidAllocated, "#,###,###.00")
        TxtPaidUnallocated.Text = Format(decPaidUnAllocated, "#,###,###.00")

        ' Unpaid is shown as one combined figure, so allocated 100 plus unallocated 25.5 displays
        ' "125.50".
        TxtUnpaidAllocated.Text = Format(decUnPaidAllocated + decUnPaidUnAllocated, "#,###,###.00")

        TxtRepresentedAllocated.Text = Format(decRepresentedAllocated, "#,###,###.00")
        TxtRepresentedUnallocated.Text = Format(decRepresentedUnAllocated, "#,###,###.00")

        ' Represented unpaid amounts are likewise summed into a single box.
        TxtRepresentedUnpaidAllocated.Text = Format(decRepresentedUnPaidAllocated + decRepresentedUnPaidUnAllocated, "#,###,###.00")

        ' This box is named for the allocated figure but shows allocated plus unallocated
        ' indemnity claimed.
        TxtIndemityClaimedAllocated.Text = Format(decIndemnityClaimedAllocated + decIndemnityClaimedUnAllocated, "#,###,###.00")

    End Sub

    ''' <summary>
    ''' Hover highlight for the close button. The sender is cast to Button, so this handler can only
    ''' be wired to Button controls.
    ''' </summary>
    Private Sub Btn_MouseEnter(sender As Object, e As EventArgs) Handles BtnClose.MouseEnter
        Dim b = CType(sender, Button)
        b.FlatAppearance.BorderColor = Color.Olive
        b.BackColor = Color.FromArgb(191, 223, 216)
    End Sub

    ''' <summary>
    ''' Restores the resting black border and near-white background that the enter handler replaced.
    ''' </summary>
    Private Sub Btn_MouseLeave(sender As Object, e As EventArgs) Handles BtnClose.MouseLeave
        Dim b = CType(sender, Button)
        b.FlatAppearance.BorderColor = Color.Black
        b.BackColor = Color.FromArgb(249, 249, 249)
    End Sub


    Private Sub Label6_Click(sender As Object, e As EventArgs) Handles Label6.Click

    End Sub

    Private Sub FrmDirectDebitTotals_MinimumSizeChanged(sender As Object, e As EventArgs) Handles MyBase.MinimumSizeChanged

    End Sub
End Class
