' Checks and guards the claim details form before it is accepted. ValidateNumber sends the
' patient's details for online verification, chosen by payment type, and shows a message box on
' any failure. SetValidationRule attaches one shared name rule to six name editors in manual mode.
' The FormClosing handler keeps the form open until a dialog result is set, and the tooltip
' handler warns about the distance column of the items grid.
Imports DevExpress.XtraEditors
Imports DevExpress.XtraEditors.DXErrorProvider
Imports DevExpress.Utils
Imports DevExpress.XtraGrid.Views.Layout.ViewInfo
Imports myPractice.Data

Partial Public Class ClaimDetails
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Item type for claimant lists; toString returns Name, so list and combo controls show the
    ''' claimant's name.
    ''' </summary>
    Public Class ClaimantDisplay
        Property ClientGuid As New Guid
        Property Name As String = ""
        Public Overrides Function toString() As String
            Return Me.Name
        End Function
    End Class
    ''' <summary>
    ''' Rule that passes the editor's raw value to NameValidation.IsNameValid, so every editor it is
    ''' set on gets the same name check.
    ''' </summary>
    Public Class CustomValidationRule
        Inherits ValidationRule

        Public Overrides Function Validate(control As Control, value As Object) As Boolean
            Return NameValidation.IsNameValid(value)
        End Function

    End Class

    ''' <summary>
    ''' Returns False, after showing a message, when verification gets no result or rejects the
    ''' number. Payment types other than the four handled here return True without sending any
    ''' request.
    ''' </summary>
    Private Function ValidateNumber() As Boolean
        If Me._paymentType = PayMethod.Medicare Or Me._paymentType = PayMethod.Mixed Then
            Dim opvRequest As New OPV("Medicare") With {.type = "Verify:Medicare"}
            With opvRequest
                .patient.dateOfBirth = PatientDateOfBirth.EditValue
                .patient.gender = PatientGender.EditValue
                .patient.name.first = PatientNameFirst.EditValue
                .patient.name.family = PatientNameFamily.EditValue
                .patient.medicare.number = Main.CleanupMedicareNumber(PatientMedicareNumber.EditValue)
                .patient.medicare.ref = PatientMedicareReference.EditValue
            End With
            ' The call is synchronous, and a Nothing result is treated as the service being
            ' unreachable rather than as a rejection.
            Dim r As ClaimingResults.OPVResult = Main.OPV(opvRequest, "")
            If IsNothing(r) Then
                XtraMessageBox.Show("No result returned - system may be temporarily down.", "Online Patient Verification Result",
                                    MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Return False
            ElseIf r.status.medicare.code <> 0 Then
                ' A nonzero status code alone does not fail the check. It fails only when the
                ' response has no Medicare details or its number differs from the cleaned number
                ' that was sent. A nonzero code that echoes back the same number still reaches
                ' Return True.
                If r.patient.medicare Is Nothing OrElse Not opvRequest.patient.medicare.number.Equals(r.patient.medicare.number) Then
                    XtraMessageBox.Show(String.Format("Client Verification returned error {0}" & vbCrLf & "Message Returned: {1}", r.status.medicare.code, r.status.medicare.message),
                                        "Online Patient Verification Result", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Return False
                End If
            End If
        ElseIf Me._paymentType = PayMethod.DVA Or Me._paymentType = PayMethod.MixedDvaWorkcover Then
            Dim opvRequest As New OPV("DVA") With {.type = "Verify:DVA"}
            With opvRequest
                .patient.dateOfBirth = PatientDateOfBirth.EditValue
                .patient.gender = PatientGender.EditValue
                .patient.name.first = PatientNameFirst.EditValue
                .patient.name.family = PatientNameFamily.EditValue
                ' The DVA number goes through the same cleanup helper as Medicare numbers before
                ' it is sent and later compared.
                .patient.dva.number = Main.CleanupMedicareNumber(PatientDvaNumber.EditValue)
            End With
            Dim r As ClaimingResults.OPVResult = Main.OPV(opvRequest, "")
            If IsNothing(r) Then
                XtraMessageBox.Show("No result returned - system may be temporarily down.", "Online Patient Verification Result",
                                    MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Return False
            ElseIf r.status.dva.code <> 0 Then
                ' This follows the Medicare branch: a nonzero code fails only when no DVA details
                ' come back or the returned number differs from the one sent.
                If r.patient.dva Is Nothing OrElse Not opvRequest.patient.dva.number.Equals(r.patient.dva.number) Then
                    XtraMessageBox.Show(String.Format("Client Verification returned error {0}" & vbCrLf & "Message Returned: {1}", r.status.dva.code, r.status.dva.message),
                                        "Online Patient Verification Result", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Return False
                End If
            End If
        End If
        Return True
    End Function


    Private Sub ClaimDetails_FormClosing(sender As Object, e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Closing is refused while DialogResult is None, so the window stays open, even from its
        ' close box, until code sets a result.
        If DialogResult = DialogResult.None Then
            e.Cancel = True
        End If
    End Sub
    Private Sub SetValidationRule()
        ' One rule instance is shared by all six name editors, so they all show the same error
        ' text and critical icon.
        Dim nameRule As New CustomValidationRule With {.ErrorText = "Name fields cannot contain brackets." & vbCrLf & "Hyphens & apostrophes cannot be followed or preceeded by a space.", .ErrorType = DevExpress.XtraEditors.DXErrorProvider.ErrorType.Critical}
        ' In manual mode the rule is checked only when the provider's Validate is called, not as
        ' each editor loses focus.
        Me.DxValidationProvider1.ValidationMode = ValidationMode.Manual
        Me.DxValidationProvider1.SetValidationRule(PatientNameFamily, nameRule)
        Me.DxValidationProvider1.SetValidationRule(PatientNameFirst, nameRule)
        Me.DxValidationProvider1.SetValidationRule(PatientAliasFamily, nameRule)
        Me.DxValidationProvider1.SetValidationRule(PatientAliasFirst, nameRule)
        Me.DxValidationProvider1.SetValidationRule(ClaimantNameFamily, nameRule)
        Me.DxValidationProvider1.SetValidationRule(ClaimantNameFirst, nameRule)
    End Sub


    Private Sub ToolTipController1_GetActiveObjectInfo(ByVal sender As Object, ByVal e As DevExpress.Utils.ToolTipControllerGetActiveObjectInfoEventArgs) Handles ToolTipController1.GetActiveObjectInfo
        If e.SelectedControl.Name = "grdItems" Then
            Dim info As LayoutViewHitInfo = gvItems.CalcHitInfo(e.ControlMousePosition)
            If info.Column IsNot Nothing AndAlso info.Column.Name = "colItemDistance" Then
                Dim ToolTipContent As New SuperToolTipSetupArgs
                ToolTipContent.Title.Text = "Item Distance"
                ToolTipContent.Contents.Text = "Is this the correct item? Please ensure you are entering this in the item where Item Number = KM."
                e.Info = New ToolTipControlInfo
                ' The key joins the hit area and the row handle, so each row is a separate tooltip
                ' target and the tip is shown again when the pointer moves to another row.
                e.Info.Object = String.Concat(info.HitTest.ToString(), info.RowHandle.ToString())
                e.Info.ToolTipType = DevExpress.Utils.ToolTipType.SuperTip
                e.Info.SuperTip = New SuperToolTip()
                e.Info.SuperTip.Setup(ToolTipContent)
            End If
        End If
    End Sub


End Class
