''' <summary>
''' Type de saisie en cours
''' </summary>
Public Enum eModeSaisie As Byte

  ''' <summary>
  ''' Zero makes Inactive the default; later members are numbered implicitly in order.
  ''' </summary>
  Inactive = 0
  Consultation
  Creation
  Modification
  Duplication

End Enum

''' <summary>
''' Logiciel de bureautique
''' </summary>
Public Enum eLogiciel As Byte

  Excel = 0
  OpenOfficeCalc

End Enum
