' Registers the plug-in with AutoCAD. When the assembly loads, the nested initializer writes a
' banner with the assembly name and a command hint to the active drawing's command line. Four
' command methods each open one dialog form modally. Every command follows the same pattern:
' create a fresh form, block in ShowDialog until the user closes it, report any exception, then
' dispose the form in Finally. Errors go first to the command line and fall back to a message box
' when that report itself fails.
Imports ElviNor.ElviNor_AcadFunctions
Imports ElviNor.ElviNor_CivilFunctions
Imports ElviNor.ElviNor_FileFunctions
Imports Autodesk.AutoCAD.ApplicationServices
Imports Autodesk.AutoCAD.DatabaseServices
Imports Autodesk.AutoCAD.EditorInput
Imports Autodesk.AutoCAD.Geometry
Imports Autodesk.AutoCAD.Runtime
Imports System.Windows.Forms
Public Class CivilToolsLoad
    Public Class CivilToolsInitialize
        Implements Runtime.IExtensionApplication

        ''' <summary>
        ''' AutoCAD calls this once when the assembly is loaded. A failure anywhere while writing
        ''' the banner is caught and shown as a critical message box, so it does not propagate into
        ''' the load.
        ''' </summary>
        Public Sub Initialize() Implements Runtime.IExtensionApplication.Initialize
            Try
                Dim ed As Editor = AN_getActiveAcadDocED()
                AN_SendMessage(ed, "-----------------------------------------------------------------------------", True)
                AN_SendMessage(ed, vbCrLf & My.Application.Info.AssemblyName.ToString & " geladen. (c) 2010 by Max Beispiel", True)
                AN_SendMessage(ed, "-----------------------------------------------------------------------------", True)
                AN_SendMessage(ed, "Verfügbare Befehle:", True)
                AN_SendMessage(ed, "    AN_Civil_AcQpLabelCreate (Erzeugt Höhenbeschriftungen an Querprofilen)", True)
                AN_SendMessage(ed, "-----------------------------------------------------------------------------", True)
            Catch ex As Exception
                MsgBox("Error initializing ElviNor", MsgBoxStyle.Critical)
            End Try
        End Sub

        ''' <summary>
        ''' Nothing is released on unload, since the commands keep no state beyond each call.
        ''' </summary>
        Public Sub Terminate() Implements Runtime.IExtensionApplication.Terminate
        End Sub
    End Class

    Public Class CivilToolsCommands

        ''' <summary>
        ''' Session runs the command in application context rather than in a single document's
        ''' context. NoPaperSpace and NoBlockEditor keep it from starting in paper space or the
        ''' block editor.
        ''' </summary>
        <CommandMethod("AN_Civil_AcQpIntPos", CommandFlags.Modal Or CommandFlags.NoPaperSpace Or CommandFlags.Session Or CommandFlags.NoBlockEditor)> _
        Public Shared Sub AN_Civil_AcQpIntPos()
            ' Declared before Try so that Finally can see it. If the constructor throws, F stays
            ' Nothing and Finally skips disposal.
            Dim F As F_AN_Civil_AcQpIntPnts = Nothing
            Try
                F = New F_AN_Civil_AcQpIntPnts
                F.ShowDialog()
            Catch ex As Exception
                Try
                    ' If writing to the command line itself throws, the inner Catch shows a
                    ' message box with the original exception's text, not the second exception's.
                    AN_SendMessage("Unbekannter Fehler" & vbCrLf & ex.Message, True)
                Catch ex1 As Exception
                    MsgBox("Unbekannter Fehler" & vbCrLf & ex.Message, MsgBoxStyle.Critical)
                End Try
            Finally
                ' A form closed after ShowDialog is hidden but not disposed, so it is disposed
                ' here. The IsDisposed check skips a form that has already been disposed.
                If F IsNot Nothing Then
                    If F.IsDisposed = False Then
                        F.Dispose()
                    End If
                    F = Nothing
                End If
            End Try
        End Sub

        ''' <summary>
        ''' Same create, show, report and dispose pattern as the command above, using the
        ''' label-creation form.
        ''' </summary>
        <CommandMethod("AN_Civil_AcQpLabelCreate", CommandFlags.Modal Or CommandFlags.NoPaperSpace Or CommandFlags.Session Or CommandFlags.NoBlockEditor)> _
        Public Shared Sub AN_Civil_AcQpLabelCreate()
            Dim F As F_AN_Civil_AcQpLabelCreate = Nothing
            Try
                F = New F_AN_Civil_AcQpLabelCreate
                F.ShowDialog()
            Catch ex As Exception
                Try
                    AN_SendMessage("Unbekannter Fehler" & vbCrLf & ex.Message, True)
                Catch ex1 As Exception
                    MsgBox("Unbekannter Fehler" & vbCrLf & ex.Message, MsgBoxStyle.Critical)
                End Try
            Finally
                If F IsNot Nothing Then
                    If F.IsDisposed = False Then
                        F.Dispose()
                    End If
                    F = Nothing
                End If
            End Try
        End Sub

        ''' <summary>
        ''' Same pattern again, with its own form type and flags identical to the other commands.
        ''' </summary>
        <CommandMethod("AN_Civil_M3WithinPoly", CommandFlags.Modal Or CommandFlags.NoPaperSpace Or CommandFlags.Session Or CommandFlags.NoBlockEditor)> _
        Public Shared Sub AN_Civil_M3WithinPoly()
            Dim F As F_AN_Civil_M3WithinPoly = Nothing
            Try
                F = New F_AN_Civil_M3WithinPoly
                F.ShowDialog()
            Catch ex As Exception
                Try
                    AN_SendMessage("Unbekannter Fehler" & vbCrLf & ex.Message, True)
                Catch ex1 As Exception
                    MsgBox("Unbekannter Fehler" & vbCrLf & ex.Message, MsgBoxStyle.Critical)
                End Try
            Finally
                If F IsNot Nothing Then
                    If F.IsDisposed = False Then
                        F.Dispose()
                    End If
                    F = Nothing
                End If
            End Try
        End Sub

        ''' <summary>
        ''' Same pattern for the last registered command, which is not among the commands the banner
        ''' in Initialize lists.
        ''' </summary>
        <CommandMethod("AN_Civil_StyleObjects", CommandFlags.Modal Or CommandFlags.NoPaperSpace Or CommandFlags.Session Or CommandFlags.NoBlockEditor)> _
        Public Shared Sub AN_Civil_StyleObjects()
            Dim F As F_AN_Civil_StyleObjects = Nothing
            Try
                F = New F_AN_Civil_StyleObjects
                F.ShowDialog()
            Catch ex As Exception
                Try
                    AN_SendMessage("Unbekannter Fehler" & vbCrLf & ex.Message, True)
                Catch ex1 As Exception
                    MsgBox("Unbekannter Fehler" & vbCrLf & ex.Message, MsgBoxStyle.Critical)
                End Try
            Finally
                If F IsNot Nothing Then
                    If F.IsDisposed = False Then
                        F.Dispose()
                    End If
                    F = Nothing
                End If
            End Try
        End Sub


    End Class

End Class
