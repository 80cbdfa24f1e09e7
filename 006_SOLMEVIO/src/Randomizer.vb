Imports System.Security.Cryptography

''' <summary>
''' Comparer that sorts items into a random order. The order stays the same within one instance and
''' differs between instances.
''' </summary>
Public Class Randomizer(Of T)
  Implements IComparer(Of T)
  'Deklaration eines gemeinsamen Zufallsgeberes
  Private Shared Salter As Random = New Random
  'Deklaration des Salts
  Private Salt As Integer
  '
  'als Salt wird ein zufiälliges Integer bestimmt
  Public Sub New()
    MyBase.New()
    ' Each instance gets its own salt, so each instance gives a different order.
    Salt = Salter.Next(Int32.MinValue, Int32.MaxValue)
  End Sub
  'statische Deklaration des SHA1-Hashings
  Private Shared sha As SHA1CryptoServiceProvider = New SHA1CryptoServiceProvider
  '
  'Hashing mit Salt
  Private Function HashNSalt(ByVal x As Integer) As Integer
    'Hash
    Dim bytes As Byte() = sha.ComputeHash(BitConverter.GetBytes(x))
    Dim result As Integer = &H0
    ' SHA-1 gives 20 bytes, so five 4-byte words (i = 0, 4, 8, 12, 16) are XORed into one Integer.
    For i As Integer = 0 To bytes.Length - 1 Step 4
      result = result Xor BitConverter.ToInt32(bytes, i)
    Next
    'Salt
    Return (result Xor Salt)
  End Function
  '
  Public Function Compare(ByVal x As T, ByVal y As T) As Integer Implements IComparer(Of T).Compare
    ' Items are compared only by GetHashCode, so items with equal hash codes compare as equal.
    Return HashNSalt(x.GetHashCode).CompareTo(HashNSalt(y.GetHashCode))
  End Function
End Class
