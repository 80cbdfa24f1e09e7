''' <summary>
''' Holds one tree-view entry's numbers, name and icon index, and also sorts such entries as an
''' IComparer. The sort key is the property whose name was passed to the constructor, which Compare
''' reads from both objects by reflection.
''' </summary>
Public Class clsTreeViewObject
  Implements IComparer(Of clsTreeViewObject)

  Public Sub New()

  End Sub

  ''' <summary>
  ''' Only an instance built with a property name can compare; the parameterless one leaves vgl as
  ''' Nothing for GetProperty.
  ''' </summary>
  Public Sub New(strVgl As String)
    vgl = strVgl
  End Sub

  Public Property OrgNr As Integer
  Public Property Ebene As Integer
  Public Property ObjektName As String
  Public Property Reihenfolge As Integer
  Public Property Typ As Integer
  Public Property BstNr As Integer
  Public Property ArbNr As Integer
  Public Property ParentNr As Integer

  Public Property IconIndex As Integer

  Dim vgl As String


  ''' <summary>
  ''' A Nothing value sorts first. Of these properties only ObjektName can be Nothing, and if both
  ''' are Nothing, OrgNr decides. Strings use String.Compare and everything else CInt, so Ebene 3
  ''' against 5 gives -1.
  ''' </summary>
  Public Function Compare(x As clsTreeViewObject, y As clsTreeViewObject) As Integer Implements IComparer(Of clsTreeViewObject).Compare
    Dim Xvalue = x.GetType().GetProperty(vgl)
    Dim varX = Xvalue.GetValue(x, Nothing)
    Dim Yvalue = y.GetType().GetProperty(vgl)
    Dim varY = Yvalue.GetValue(y, Nothing)
    If (varX Is Nothing) And (varY IsNot Nothing) Then
      Return -1
    End If
    If (varX IsNot Nothing) And (varY Is Nothing) Then
      Return 1
    End If
    If (varX Is Nothing) And (varY Is Nothing) Then
      Xvalue = x.GetType().GetProperty("OrgNr")
      varX = Xvalue.GetValue(x, Nothing)
      Yvalue = y.GetType().GetProperty("OrgNr")
      varY = Yvalue.GetValue(y, Nothing)
    End If

    If TypeOf varX Is String Then
      Return String.Compare(CStr(varX), CStr(varY))
    End If
    If CInt(varX) > CInt(varY) Then
      Return 1
    End If
    If CInt(varX) < CInt(varY) Then
      Return -1
    End If
    Return 0
  End Function
End Class
