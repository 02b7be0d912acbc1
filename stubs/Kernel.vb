' Stands in for the host editor's kernel, page, element base and page file classes: only what the
' plug-in calls, plus the settings and records that the example program and the tests read.

Namespace LMHypKernelWrp11
    Public Class CLMKernel
        Public ApplicationLanguage As String = "en-US"
        Public PageObjectName As String = ""
        Public ReadOnly Objects As New Dictionary(Of String, Object)
        Public ReadOnly SizeChanges As New List(Of String)
        Public ReadOnly UndoRecords As New List(Of CLMObject)
        Public Event SizeChanged(ByVal objectname As String)

        Public Sub GetAppliactionLanguage(ByRef lang As String)
            lang = ApplicationLanguage
        End Sub

        Public Function GetPageObjectName() As String
            Return PageObjectName
        End Function

        Public Sub GetObjectFromName(ByVal name As String, ByRef obj As Object)
            Objects.TryGetValue(name, obj)
        End Sub

        Public Sub ReflectSizeChange(ByVal objectname As String)
            SizeChanges.Add(objectname)
            RaiseEvent SizeChanged(objectname)
        End Sub

        Public Sub PushUndoModifyObject(ByVal obj As CLMObject, ByVal grouped As Boolean)
            UndoRecords.Add(obj)
        End Sub
    End Class

    ''' <summary>The host's object of one page element: its name, plug-in, box and layout flags.</summary>
    Public Class CLMObject
        Private ReadOnly m_kernel As CLMKernel
        Public objectname As String
        Public dllname As String
        Public W, H, IsFullWidth, isButton, floating, margin_top, margin_bottom, margin_left, margin_right As Integer
        Public IsCanBeParent As Boolean = True

        Public Sub New(ByVal kernel As CLMKernel, ByVal objectname As String, ByVal dllname As String)
            m_kernel = kernel
            Me.objectname = objectname
            Me.dllname = dllname
        End Sub

        Public Sub GetKernel(ByRef kernel As CLMKernel)
            kernel = m_kernel
        End Sub

        Public Sub GetEventsName(ByRef names() As String)
            names = {"OnClick", "OnMouseOver"}
        End Sub

        Public Sub GetEventsDescription(ByRef descriptions() As String)
            descriptions = {"When the button is clicked", "When the mouse is over the button"}
        End Sub
    End Class

    Public Class CLink
    End Class
End Namespace

Namespace LMHypPageWRP11
    Public Interface ILMPage
        Property WebResLang As String
    End Interface

    Public Class CLMPage
        Implements ILMPage
        Public Property WebResLang As String Implements ILMPage.WebResLang
    End Class
End Namespace

Namespace LMWebCreatorCommon.Context
    Public Class CoreCtx
        ''' <summary>Whether the mobile version of the site is being edited: a setting of the host.</summary>
        Public Shared Property IsMobile As Boolean
    End Class
End Namespace

Namespace KernFileIO
    ''' <summary>The page file: one string a line, read from a file or written to it on Close.</summary>
    Public Class KernFileIO
        Private ReadOnly m_path As String
        Private ReadOnly m_writing As Boolean
        Private ReadOnly m_lines As New List(Of String)
        Private m_pos As Integer

        Public Sub New(ByVal path As String, ByVal writing As Boolean)
            m_path = path
            m_writing = writing
            If Not writing Then m_lines.AddRange(File.ReadAllLines(path))
        End Sub

        ''' <summary>Reads the next string; past the end it gives "" and returns False.</summary>
        Public Function LoadStringW(ByRef s As String) As Boolean
            If m_pos >= m_lines.Count Then
                s = ""
                Return False
            End If
            s = m_lines(m_pos)
            m_pos += 1
            Return True
        End Function

        Public Sub WriteString(ByVal s As String)
            m_lines.Add(s)
        End Sub

        Public Function Tell() As Integer
            Return m_pos
        End Function

        Public Sub SeekFromSet(ByVal pos As Integer)
            m_pos = pos
        End Sub

        Public Sub Close()
            If m_writing Then File.WriteAllLines(m_path, m_lines)
        End Sub
    End Class
End Namespace

Namespace KernelManageObject
    ''' <summary>The base of every page element plug-in: what the host calls on an element.</summary>
    Public MustInherit Class CLMManageObject
        ''' <summary>One settings tab per plug-in (dllname), shared by all its elements.</summary>
        Public Shared m_tabelems As New Dictionary(Of String, Object)
        Public m_privateobjectwrp As LMHypKernelWrp11.CLMObject
        Public SupportsApparition As Boolean

        Public MustOverride Sub Init(ByVal objet As Object)
        Public MustOverride ReadOnly Property ObjectName() As String
        Public MustOverride Function Load(ByVal fio As KernFileIO.KernFileIO) As Boolean
        Public MustOverride Function Save(ByVal fio As KernFileIO.KernFileIO) As Boolean
        Public MustOverride Function SetPageMarkerTag() As String
        Public MustOverride Sub Draw(ByVal graf As Graphics, ByVal xi As Integer, ByVal yi As Integer, ByVal wi As Integer, ByVal hi As Integer)
        Public MustOverride Sub DrawThumbnail(ByVal graf As Graphics, ByVal wi As Integer, ByVal hi As Integer)
        Public MustOverride Function ExportHTMLLayoutObjectPre(ByVal fio As KernFileIO.KernFileIO, ByVal strFrameStart As String, ByVal strFrameEnd As String, ByVal alt As String, ByVal userid As String, ByRef tab As Integer) As Boolean
        Public MustOverride Function ExportToDHTML(ByVal fio As KernFileIO.KernFileIO, ByVal userid As String, ByVal strBaseParam As String) As Boolean
        Public MustOverride Function GetPresetName() As String
        Public MustOverride Function GetPropertyClass() As Object
        Public MustOverride Sub GetAnchorFlags(ByRef bMove As Boolean, ByRef bForceProportional As Boolean, ByRef bLeft As Boolean, ByRef bTop As Boolean, ByRef bRight As Boolean, ByRef bBottom As Boolean)
        Public MustOverride Sub CopyFrom(ByVal obj As CLMManageObject)
        Public MustOverride Sub GetDefaultWH(ByRef w As Integer, ByRef h As Integer)
        Public MustOverride Function WantLink() As Integer
        Public MustOverride Sub ShowTabElement(ByVal tab As TabPage)
        Public MustOverride Sub SetTabOptions(ByVal tab As Object)
        Public MustOverride Sub SetTabActions(ByVal tab As Object)
        Public MustOverride Sub SetTabRollOver(ByVal tab As Object)
        Public MustOverride Sub SetTabPosition(ByVal tab As Object)

        ''' <summary>Writes the element's CSS rule: its box (strCSSObj), frame and stacking.</summary>
        Public Overridable Function ExportCSSObject(ByVal fio As KernFileIO.KernFileIO, ByVal strCSSObj As String, ByVal strCSSFrame As String, ByVal userid As String, ByVal zindex As Integer, ByVal visible As Boolean, ByVal x As Integer, ByVal y As Integer, ByVal w As Integer, ByVal h As Integer) As Boolean
            fio.WriteString("#" & userid & " { position:absolute;" & strCSSObj & strCSSFrame & "z-index:" & zindex & ";" & If(visible, "", "visibility:hidden;") & " }")
            Return True
        End Function
    End Class

    ''' <summary>The property grid's view of an element's base properties.</summary>
    Public Class ClassBasePropertiesObject
        Private m_objectbase As LMHypKernelWrp11.CLMObject
        Public Property Link As New LMHypKernelWrp11.CLink
        Public Property Maximize As Boolean
        Public Property ToolTip As String = ""
        Public Property RollOver As String = ""
        Public Property Event_Action As String = ""

        Public Sub SetObjectBase(ByVal obj As LMHypKernelWrp11.CLMObject)
            m_objectbase = obj
        End Sub

        Public Property Width As Integer
            Get
                Return m_objectbase.W
            End Get
            Set(ByVal value As Integer)
                m_objectbase.W = value
            End Set
        End Property

        Public Property Height As Integer
            Get
                Return m_objectbase.H
            End Get
            Set(ByVal value As Integer)
                m_objectbase.H = value
            End Set
        End Property
    End Class
End Namespace
