' Stands in for the host editor's helpers and common tabs: plain controls that show what the
' element hands them, so that the plug-in's calls can run and be seen.

Namespace LMWebCreatorKernelRes11
    Public Class VBHelpers
        ''' <summary>Fits a w x h picture into wi x hi, keeping its aspect, centred.</summary>
        Public Shared Sub GetBestFitRect(ByVal w As Integer, ByVal h As Integer, ByVal wi As Integer, ByVal hi As Integer, _
                                         ByRef di As Integer, ByRef dj As Integer, ByRef dw As Integer, ByRef dh As Integer)
            Dim scale As Double = Math.Min(wi / w, hi / h)
            dw = CInt(w * scale)
            dh = CInt(h * scale)
            di = (wi - dw) \ 2
            dj = (hi - dh) \ 2
        End Sub

        ''' <summary>The host gives controls its own look; the stand-in keeps the defaults.</summary>
        Public Shared Sub LMInitControls(ByVal controls As Control.ControlCollection)
        End Sub
    End Class

    ''' <summary>The host's element name box.</summary>
    Public Class UCManageNameAndAlt
        Inherits UserControl
        Private ReadOnly m_label As New Label With {.Dock = DockStyle.Fill}

        Public Sub New()
            Controls.Add(m_label)
        End Sub

        Public Sub Init(ByVal kernel As LMHypKernelWrp11.CLMKernel, ByVal obj As LMHypKernelWrp11.CLMObject, ByVal presetname As String)
            m_label.Text = presetname & " name: " & obj.objectname
        End Sub
    End Class

    ''' <summary>The host's options, actions and roll-over tabs.</summary>
    Public Class LMTabCommon
        Inherits Label

        Public Sub Init(ByVal obj As LMHypKernelWrp11.CLMObject, ByVal presetname As String, Optional ByVal flag1 As Boolean = False, _
                        Optional ByVal flag2 As Boolean = False, Optional ByVal events() As String = Nothing, Optional ByVal descriptions() As String = Nothing)
            Text = obj.objectname & " " & presetname & " " & flag1 & " " & flag2
            For i As Integer = 0 To If(events Is Nothing, 0, events.Length) - 1
                Text &= vbLf & events(i) & ": " & descriptions(i)
            Next
        End Sub
    End Class

    ''' <summary>The host's position tab.</summary>
    Public Class LMTabPosition
        Inherits Label

        Public Sub InitTP(ByVal obj As LMHypKernelWrp11.CLMObject, ByVal ParamArray flags() As Boolean)
            Text = obj.objectname & " position flags: " & String.Join(" ", flags)
        End Sub
    End Class
End Namespace
