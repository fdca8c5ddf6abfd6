' Declares the designer-managed parts of the ClaimDetails form (layout items, OK and Cancel
' buttons, a confirmation text box, a claimant check box and combo box, a validation provider, two
' binding sources and a tooltip controller), along with private fields for the claim, client name,
' payment details, payment method, claim history and claimant identifier.
Imports DevExpress.XtraEditors.DXErrorProvider
Imports myPractice.Data

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class ClaimDetails
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Each control is declared Friend WithEvents, so other code in the assembly can reach it and
    ''' Handles clauses can bind to its events without wiring them by hand.
    ''' </summary>
    Friend WithEvents LayoutControlItem51 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents LayoutControlItem53 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents LayoutControlItem55 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents LayoutControlItem58 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents LayoutControlItem57 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents LayoutControlItem56 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents btnCancel As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents btnOK As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents ConfirmTextBox As DevExpress.XtraEditors.TextEdit
    Friend WithEvents EmptySpaceItem13 As DevExpress.XtraLayout.EmptySpaceItem
    Friend WithEvents LayoutControlItem21 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents LayoutControlItem22 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents LayoutControlItem20 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents SimpleLabelItem1 As DevExpress.XtraLayout.SimpleLabelItem
    Friend WithEvents BindingSource1 As BindingSource
    Friend WithEvents EmptySpaceItem3 As DevExpress.XtraLayout.EmptySpaceItem
    Friend WithEvents ItemsBindingSource As BindingSource
    Friend WithEvents EmptySpaceItem14 As DevExpress.XtraLayout.EmptySpaceItem
    Friend WithEvents chkClaimant As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents LayoutControlItem24 As DevExpress.XtraLayout.LayoutControlItem
    ''' <summary>
    ''' The validation provider checks only the editors that have rules registered with it, so it
    ''' has no effect on an editor until a rule is assigned to that editor.
    ''' </summary>
    Friend WithEvents DxValidationProvider1 As DevExpress.XtraEditors.DXErrorProvider.DXValidationProvider
    Friend WithEvents cboClaimant As DevExpress.XtraEditors.ComboBoxEdit
    Friend WithEvents lciClaimant As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents EmptySpaceItem15 As DevExpress.XtraLayout.EmptySpaceItem
    Friend WithEvents ToolTipController1 As DevExpress.Utils.ToolTipController

    ''' <summary>
    ''' Because the field is typed as MedicareBase, it can also hold an instance of any class
    ''' derived from MedicareBase.
    ''' </summary>
    Private _claimInfo As MedicareBase
    Private _clientName As String
    Private _paymentDetails As PaymentDetails
    Private _paymentType As PayMethod
    Private _medicareClaimHistory As MedicareClaimHistory
    Private _claimantClientGUID As Guid

End Class
