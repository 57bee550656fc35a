''' <summary>
''' A dialog that shows net and VAT totals for a fixed set of two-letter categories, plus the JC and
''' JD figures, each in its own text box. The code that opens the form must set every decimal
''' property and the bREgisteredforRB flag before the form loads. The Load handler reads them once
''' and writes formatted text into the text boxes. The setters only store values, so a change made
''' after Load is not shown on screen. The flag decides whether the PP and SR rows are visible, and
''' the Close button shades itself while the mouse is over it.
''' </summary>
Public Class FrmTransTotals

    ''' <summary>
    ''' Net amounts, one per category, each paired with the VAT field of the same letters below. Any
    ''' field the caller never sets stays at the Decimal default of zero, which Load shows as ".00"
    ''' because the format has no zero placeholder before the point.
    ''' </summary>
    Private _decPANET As Decimal
    Private _decPPNET As Decimal
    Private _decPINET As Decimal
    Private _decPCNET As Decimal
    Private _decPRNET As Decimal
    Private _decSANET As Decimal
    Private _decSPNET As Decimal
    Private _decSINET As Decimal
    Private _decSCNET As Decimal
    Private _decSRNET As Decimal
    Private _decBRNET As Decimal
    Private _decBPNET As Decimal
    Private _decVRNET As Decimal
    Private _decVPNET As Decimal
    Private _decCRNET As Decimal
    Private _decCPNET As Decimal

    ''' <summary>
    ''' VAT amounts, each shown next to the net amount with the same letters in Load.
    ''' </summary>
    Private _decPAVAT As Decimal
    Private _decPPVAT As Decimal
    Private _decPIVAT As Decimal
    Private _decPCVAT As Decimal
    Private _decPRVAT As Decimal
    Private _decSAVAT As Decimal
    Private _decSPVAT As Decimal
    Private _decSIVAT As Decimal
    Private _decSCVAT As Decimal
    Private _decSRVAT As Decimal
    Private _decBRVAT As Decimal
    Private _decBPVAT As Decimal
    Private _decVRVAT As Decimal
    Private _decVPVAT As Decimal
    Private _decCRVAT As Decimal
    Private _decCPVAT As Decimal

    ''' <summary>
    ''' The two further totals shown in TxtJC and TxtJD, with the same format as the net and VAT
    ''' pairs.
    ''' </summary>
    Private _decJC As Decimal
    Private _decJD As Decimal
    ''' <summary>
    ''' Read only in FrmTransTotals_Load to show or hide the PP and SR rows. It defaults to False,
    ''' so those rows stay hidden unless the caller sets it before showing the form.
    ''' </summary>
    Private _bRegisteredForRB As Boolean

    ''' <summary>
    ''' Like every property here, this is a plain pass-through with no checks. Any value, including
    ''' negatives, is stored as given and only takes effect at the next Load.
    ''' </summary>
    Public Property bREgisteredforRB() As Boolean
        Get
            Return _bRegisteredForRB
        End Get
        Set(ByVal value As Boolean)
            _bRegisteredForRB = value
        End Set
    End Property

    Public Property decPANET() As Decimal
        Get
            Return _decPANET
        End Get
        Set(ByVal value As Decimal)
            _decPANET = value
        End Set
    End Property

    Public Property decPCNET() As Decimal
        Get
            Return _decPCNET
        End Get
        Set(ByVal value As Decimal)
            _decPCNET = value
        End Set
    End Property

    Public Property decPINET() As Decimal
        Get
            Return _decPINET
        End Get
        Set(ByVal value As Decimal)
            _decPINET = value
        End Set
    End Property

    Public Property decPRNET() As Decimal
        Get
            Return _decPRNET
        End Get
        Set(ByVal value As Decimal)
            _decPRNET = value
        End Set
    End Property

    Public Property decPPNET() As Decimal
        Get
            Return _decPPNET
        End Get
        Set(ByVal value As Decimal)
            _decPPNET = value
        End Set
    End Property

    Public Property decSCNET() As Decimal
        Get
            Return _decSCNET
        End Get
        Set(ByVal value As Decimal)
            _decSCNET = value
        End Set
    End Property

    Public Property decSINET() As Decimal
        Get
            Return _decSINET
        End Get
        Set(ByVal value As Decimal)
            _decSINET = value
        End Set
    End Property

    Public Property decSRNET() As Decimal
        Get
            Return _decSRNET
        End Get
        Set(ByVal value As Decimal)
            _decSRNET = value
        End Set
    End Property

    Public Property decSPNET() As Decimal
        Get
            Return _decSPNET
        End Get
        Set(ByVal value As Decimal)
            _decSPNET = value
        End Set
    End Property

    Public Property decSANET() As Decimal
        Get
            Return _decSANET
        End Get
        Set(ByVal value As Decimal)
            _decSANET = value
        End Set
    End Property

    Public Property decBPNET() As Decimal
        Get
            Return _decBPNET
        End Get
        Set(ByVal value As Decimal)
            _decBPNET = value
        End Set
    End Property

    Public Property decBRNET() As Decimal
        Get
            Return _decBRNET
        End Get
        Set(ByVal value As Decimal)
            _decBRNET = value
        End Set
    End Property

    '---- VAT
    Public Property decPAVAT() As Decimal
        Get
            Return _decPAVAT
        End Get
        Set(ByVal value As Decimal)
            _decPAVAT = value
        End Set
    End Property

    Public Property decPCVAT() As Decimal
        Get
            Return _decPCVAT
        End Get
        Set(ByVal value As Decimal)
            _decPCVAT = value
        End Set
    End Property

    Public Property decPIVAT() As Decimal
        Get
            Return _decPIVAT
        End Get
        Set(ByVal value As Decimal)
            _decPIVAT = value
        End Set
    End Property

    Public Property decPRVAT() As Decimal
        Get
            Return _decPRVAT
        End Get
        Set(ByVal value As Decimal)
            _decPRVAT = value
        End Set
    End Property

    Public Property decPPVAT() As Decimal
        Get
            Return _decPPVAT
        End Get
        Set(ByVal value As Decimal)
            _decPPVAT = value
        End Set
    End Property

    Public Property decSCVAT() As Decimal
        Get
            Return _decSCVAT
        End Get
        Set(ByVal value As Decimal)
            _decSCVAT = value
        End Set
    End Property

    Public Property decSIVAT() As Decimal
        Get
            Return _decSIVAT
        End Get
        Set(ByVal value As Decimal)
            _decSIVAT = value
        End Set
    End Property

    Public Property decSRVAT() As Decimal
        Get
            Return _decSRVAT
        End Get
        Set(ByVal value As Decimal)
            _decSRVAT = value
        End Set
    End Property

    Public Property decSPVAT() As Decimal
        Get
            Return _decSPVAT
        End Get
        Set(ByVal value As Decimal)
            _decSPVAT = value
        End Set
    End Property

    Public Property decSAVAT() As Decimal
        Get
            Return _decSAVAT
        End Get
        Set(ByVal value As Decimal)
            _decSAVAT = value
        End Set
    End Property

    Public Property decBPVAT() As Decimal
        Get
            Return _decBPVAT
        End Get
        Set(ByVal value As Decimal)
            _decBPVAT = value
        End Set
    End Property

    Public Property decBRVAT() As Decimal
        Get
            Return _decBRVAT
        End Get
        Set(ByVal value As Decimal)
            _decBRVAT = value
        End Set
    End Property

    Public Property decCPVAT() As Decimal
        Get
            Return _decCPVAT
        End Get
        Set(ByVal value As Decimal)
            _decCPVAT = value
        End Set
    End Property

    Public Property decCRVAT() As Decimal
        Get
            Return _decCRVAT
        End Get
        Set(ByVal value As Decimal)
            _decCRVAT = value
        End Set
    End Property

    Public Property decVPVAT() As Decimal
        Get
            Return _decVPVAT
        End Get
        Set(ByVal value As Decimal)
            _decVPVAT = value
        End Set
    End Property

    Public Property decVRVAT() As Decimal
        Get
            Return _decVRVAT
        End Get
        Set(ByVal value As Decimal)
            _decVRVAT = value
        End Set
    End Property

    Public Property decCPNET() As Decimal
        Get
            Return _decCPNET
        End Get
        Set(ByVal value As Decimal)
            _decCPNET = value
        End Set
    End Property

    Public Property decCRNET() As Decimal
        Get
            Return _decCRNET
        End Get
        Set(ByVal value As Decimal)
            _decCRNET = value
        End Set
    End Property

    Public Property decVPNET() As Decimal
        Get
            Return _decVPNET
        End Get
        Set(ByVal value As Decimal)
            _decVPNET = value
        End Set
    End Property

    Public Property decVRNET() As Decimal
        Get
            Return _decVRNET
        End Get
        Set(ByVal value As Decimal)
            _decVRNET = value
        End Set
    End Property

    ''' <summary>
    ''' The JD figure is set by the caller and only read by Load.
    ''' </summary>
    Public Property decJD() As Decimal
        Get
            Return _decJD
        End Get
        Set(ByVal value As Decimal)
            _decJD = value
        End Set
    End Property

    Public Property decJC() As Decimal
        Get
            Return _decJC
        End Get
        Set(ByVal value As Decimal)
            _decJC = value
        End Set
    End Property

    ''' <summary>
    ''' Closes the form. The stored totals are not written back anywhere, so closing discards
    ''' nothing except the display.
    ''' </summary>
    Private Sub BtnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnClose.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' The only place the stored values reach the screen. Each text box gets its paired property
    ''' passed through the same "#,###,###.00" format, so a change to the format must be made on
    ''' every line to keep the columns alike.
    ''' </summary>
    Private Sub FrmTransTotals_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' Only visibility depends on the flag. The PP and SR text boxes are still filled below
        ' when they are hidden, so setting Visible to True later would show current figures
        ' without reloading.
        If bREgisteredforRB = True Then
            TxtPPNET.Visible = True
            TxtPPVAT.Visible = True
            TxtSRNET.Visible = True
            TxtSRVAT.Visible = True
            LblPP.Visible = True
            LblSR.Visible = True
        Else
            TxtPPNET.Visible = False
            TxtPPVAT.Visible = False
            TxtSRNET.Visible = False
            TxtSRVAT.Visible = False
            LblPP.Visible = False
            LblSR.Visible = False
        End If

        '---------------
        TxtPPVAT.Text = Format(decPPVAT, "#,###,###.00")
        ' Format with this pattern groups thousands and always gives two decimals, rounding the
        ' rest. For example, 1234567.891 gives "1,234,567.89" and -1234.5 gives "-1,234.50".
        ' Values over 9,999,999 just get more groups, such as "12,345,678.90". Separators follow
        ' the current culture.
        TxtPPNET.Text = Format(decPPNET, "#,###,###.00")

        TxtPAVAT.Text = Format(decPAVAT, "#,###,###.00")
        TxtPANET.Text = Format(decPANET, "#,###,###.00")

        TxtPIVAT.Text = Format(decPIVAT, "#,###,###.00")
        TxtPINET.Text = Format(decPINET, "#,###,###.00")

        TxtPCVAT.Text = Format(decPCVAT, "#,###,###.00")
        TxtPCNET.Text = Format(decPCNET, "#,###,###.00")

        TxtPRVAT.Text = Format(decPRVAT, "#,###,###.00")
        TxtPRNET.Text = Format(decPRNET, "#,###,###.00")

        '-----------------------------
        TxtSPVAT.Text = Format(decSPVAT, "#,###,###.00")
        ' Sales rows start here and follow the same order as the purchase rows above: P, A, I, C,
        ' R.
        TxtSPNET.Text = Format(decSPNET, "#,###,###.00")

        TxtSAVAT.Text = Format(decSAVAT, "#,###,###.00")
        TxtSANET.Text = Format(decSANET, "#,###,###.00")

        TxtSIVAT.Text = Format(decSIVAT, "#,###,###.00")
        TxtSINET.Text = Format(decSINET, "#,###,###.00")

        TxtSCVAT.Text = Format(decSCVAT, "#,###,###.00")
        TxtSCNET.Text = Format(decSCNET, "#,###,###.00")

        ' These SR boxes are filled even when the flag hid them at the top of this handler.
        TxtSRVAT.Text = Format(decSRVAT, "#,###,###.00")
        TxtSRNET.Text = Format(decSRNET, "#,###,###.00")

        '------------------------

        TxtBRVAT.Text = Format(decBRVAT, "#,###,###.00")
        ' The B, V and C rows each come as an R and P pair, with VAT before net as in the rows
        ' above.
        TxtBRNET.Text = Format(decBRNET, "#,###,###.00")

        TxtBPVAT.Text = Format(decBPVAT, "#,###,###.00")
        TxtBPNET.Text = Format(decBPNET, "#,###,###.00")

        TxtVRVAT.Text = Format(decVRVAT, "#,###,###.00")
        TxtVRNET.Text = Format(decVRNET, "#,###,###.00")

        TxtVPVAT.Text = Format(decVPVAT, "#,###,###.00")
        TxtVPNET.Text = Format(decVPNET, "#,###,###.00")

        TxtCRVAT.Text = Format(decCRVAT, "#,###,###.00")
        TxtCRNET.Text = Format(decCRNET, "#,###,###.00")

        TxtCPVAT.Text = Format(decCPVAT, "#,###,###.00")
        TxtCPNET.Text = Format(decCPNET, "#,###,###.00")

        '----------------------
        TxtJC.Text = Format(decJC, "#,###,###.00")
        ' JC and JD have no VAT partner and are shown the same way, so an unset value appears as
        ' ".00".
        TxtJD.Text = Format(decJD, "#,###,###.00")

    End Sub

    Private Sub TxtSINET_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtSINET.TextChanged

    End Sub

    Private Sub GrpCustomer_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GrpCustomer.Enter

    End Sub

    ''' <summary>
    ''' Takes the button from sender rather than naming BtnClose, so other buttons' MouseEnter
    ''' events could be added to the Handles clause unchanged. Assigning sender straight to a Button
    ''' depends on implicit conversion, and a sender that is not a Button would fail at run time.
    ''' </summary>
    Private Sub Btn_MouseEnter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnClose.MouseEnter
        Dim btn As Button = sender

        ' The border colour only shows when the button's FlatStyle is Flat, while the back colour
        ' applies in any style.
        btn.FlatAppearance.BorderColor = Color.Olive
        btn.BackColor = Color.FromArgb(191, 223, 216)
    End Sub

    ''' <summary>
    ''' Undoes Btn_MouseEnter by setting a black border and a near-white background. It sets these
    ''' values directly instead of restoring whatever the designer set, so the designer colours must
    ''' match these for the button to look the same before and after hovering.
    ''' </summary>
    Private Sub Btn_MouseLeave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnClose.MouseLeave
        Dim btn As Button = sender

        btn.FlatAppearance.BorderColor = Color.Black
        btn.BackColor = Color.FromArgb(249, 249, 249)
    End Sub

End Class
