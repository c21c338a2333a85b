' Collects or counts Web Forms controls of a given type below a parent, never including the parent
' itself.
Imports System.Web.UI
Imports System.Web.UI.WebControls

Public Module ExtensionsList

    ''' <summary>
    ''' Walks depth-first, so each matching control comes before any matches nested inside it.
    ''' </summary>
    Public Function GetAllControlsByTypes(Of T As Control)(parent As Control) As IEnumerable(Of T)
        Dim all As New List(Of T)
        For Each c As Control In parent.Controls
            If TypeOf c Is T Then
                all.Add(c)
            End If
            If c.HasControls Then
                all.AddRange(GetAllControlsByTypes(Of T)(c))
            End If
        Next
        Return all
    End Function

    ''' <summary>
    ''' Counts only direct children that are checked instances of T; controls inside child
    ''' containers never add to the total.
    ''' </summary>
    Public Function GetCheckedCounts(Of T As CheckBox)(ByRef parent As Control) As Integer
        Dim all As New List(Of T)
        For Each c As Control In parent.Controls
            If TypeOf c Is T Then
                Dim a As T = c
                If a.Checked Then
                    all.Add(c)
                End If
            ElseIf c.HasControls Then
                If TypeOf c Is T Then
                    Dim a As T = c
                    If a.Checked Then
                        all.Add(c)
                    End If
                End If
            End If
        Next
        ' Zero when no direct child qualifies.
        Return all.Count
    End Function
End Module
