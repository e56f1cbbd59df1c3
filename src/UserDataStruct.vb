''' <summary>
''' Holds the settings of one config file, with equality defined field by field.
''' </summary>
Public Structure UserDataStruct     'this is all of the settings in a config file
    Dim Rotary As Int16
    Dim Dip As Byte
    Dim Trigger As Byte
    Dim Connect As Byte
    Dim Supply As Byte
    Dim Expansion As Byte

    Public Shared Operator =(ByVal ud1 As UserDataStruct, ByVal ud2 As UserDataStruct) As Boolean
        ' And, not AndAlso, compares all six fields every time, and the structure is equal only if
        ' each pair matches.
        Return ud1.Connect = ud2.Connect And
            ud1.Dip = ud2.Dip And
            ud1.Expansion = ud2.Expansion And
            ud1.Rotary = ud2.Rotary And
            ud1.Supply = ud2.Supply And
            ud1.Trigger = ud2.Trigger
    End Operator

    Public Shared Operator <>(ByVal ud1 As UserDataStruct, ByVal ud2 As UserDataStruct) As Boolean
        ' Defined through = so the two operators can't disagree.
        Return Not (ud1 = ud2)
    End Operator


End Structure
