Public Module Serial
	Public Function GetSerialNoFF(ByRef sSerial As String) As Boolean
		Using iScreen As New frmInputSerial
			With iScreen
				'initialize screen
				.Init()
				'show screen
				If .ShowDialog() = System.Windows.Forms.DialogResult.OK Then
					'get result from screen
					sSerial = .SerialNo()
					' sSerial is set only on OK; on cancel it keeps its prior value.
					Return True
				End If
				Return False
			End With
		End Using
	End Function
End Module
