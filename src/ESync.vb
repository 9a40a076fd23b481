Namespace FileSync
Public Enum ESync
  ' Copies the files the target lacks; nothing is overwritten or deleted.
  OneWay_Inserts
  ' Also copies back the files the source lacks.
  TwoWay_Inserts
End Enum
End Namespace
