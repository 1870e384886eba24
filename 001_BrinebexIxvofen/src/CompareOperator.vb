' Lists the comparison kinds, from equality and ordering to text matching.
Imports Brinebex.Ixvofen.Translation

Public Enum CompareOperator
  [Equal]
  NotEqual
  LessThan
  LessThanOrEqual
  GreaterThan
  GreaterThanOrEqual
  StartsWith
  EndsWith
  Contains
  Matches
End Enum
