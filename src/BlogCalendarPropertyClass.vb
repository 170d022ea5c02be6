Imports LMHypKernelWrp11

''' <summary>
''' The object that the editor's property grid is given for a blog calendar (GetPropertyClass).
''' </summary>
Public Class BlogCalendarPropertyClass
    Private m_objwrp As CLMObject
    Private m_blogcalendar As OBJBCal

    Public Sub New(ByVal obj As CLMObject, ByVal objmanage As OBJBCal)
        m_objwrp = obj
        m_blogcalendar = objmanage
    End Sub
End Class
