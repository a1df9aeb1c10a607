''' <summary>
''' Shows a modal patient-input form and, when it is confirmed, writes the entered patient details
''' onto the given record, returning whether the dialog ended with OK.
''' </summary>
Public Module patient

    Public Function GetPatientIDFF(ByRef brC As BaseRecord) As Boolean

        Dim frm As New frmInputPatient
        Try

            frm.Init()

            If frm.ShowDialog = Windows.Forms.DialogResult.OK Then
                ' A skip still returns True but changes only mMRNSkipped.
                If frm.Skipped Then
                    brC.mMRNSkipped = 1
                Else
                    ' Resetting the flag here keeps a skip set by an earlier call from staying on
                    ' a reused record.
                    brC.mMRNSkipped = 0
                    brC.PatientID = frm.PatientID
                    brC.Episode = frm.Episode
                    brC.PrivPatient = frm.PatType
                    brC.PatientSite = frm.Site_id
                    brC.PatientIdInt = frm.PatientIdInt
                End If
                Return True
            End If
            ' Cancel returns False with brC untouched.
            Return False

        Finally
            ' The form is disposed on every path, including exceptions thrown by Init or
            ' ShowDialog.
            frm.Dispose()
        End Try

    End Function

End Module
