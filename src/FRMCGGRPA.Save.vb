' Saves the current grid row when the view is about to update it, vetoing the update whenever
' Salva returns False, and lets a double click trigger the tlbApri action.
Imports DevExpress.Utils
Imports DevExpress.XtraGrid.Views.Base

Partial Public Class FRMCGGRPA
    Inherits FRM__CHIL

    Public Overridable Sub grvPngr_NTSBeforeRowUpdate(ByVal sender As Object, ByVal e As DevExpress.XtraGrid.Views.Base.RowAllowEventArgs) Handles grvPngr.NTSBeforeRowUpdate

        Try
            ' When the view disallows updates, the handler returns without saving and leaves
            ' e.Allow untouched.
            If Not grvPngr.NTSAllowUpdate Then Exit Sub
            If Not Salva() Then
                e.Allow = False
            End If
        Catch ex As Exception
            Dim sErr As String = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try

    End Sub

    Public Overridable Sub grPngr_MouseDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles grPngr.MouseDoubleClick

        Try
            ' A double click reuses the tlbApri click handler only when that button is both
            ' enabled and visible.
            If tlbApri.Enabled And tlbApri.Visible Then
                tlbApri_ItemClick(tlbApri, Nothing)
            End If
        Catch ex As Exception
            Dim sErr As String = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try

    End Sub

    Public Overridable Function Salva() As Boolean
        Try
            ' In non-modal mode no save is attempted, and the row is always allowed to move on.
            If bNoModal Then
                Salva = True
                Exit Function
            End If
            ValidaLastControl()
            Select Case grvPngr.NTSSalvaRigaCorrente(dcPngr, oclePart.RecordIsChanged, False)
                Case Windows.Forms.DialogResult.Cancel
                    Salva = False
                    Exit Function

                Case Windows.Forms.DialogResult.Yes
                    If Not GctlControllaOutNotEqual() Then
                        Return False
                    End If
                    If Not oclePart.Salva() Then
                        Salva = False
                        Exit Function
                    End If

                ' No and Abort fall through to return True, so the row proceeds without saving.
                Case Windows.Forms.DialogResult.No

                Case Windows.Forms.DialogResult.Abort

            End Select
            Salva = True
        Catch ex As Exception
            ' An exception leaves Salva unassigned, so the function returns False.
            Dim sErr As String = CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
        End Try
    End Function

End Class
