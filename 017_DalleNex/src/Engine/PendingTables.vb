Option Strict Off
Option Explicit On

' The wrapper classes for these interfaces are not written yet: only their names are declared,
' because each interface names its class in InsertFromSimilarTable. None implements its interface,
' so none can be used as one. The class that wraps each table joins its declaration here.

Partial Public Class MTACSCH
End Class

Partial Public Class MTACSNOT
End Class

Partial Public Class MTACVAT
End Class

Partial Public Class MTADDF
End Class

Partial Public Class MTADEL
End Class

Partial Public Class MTADISC
End Class

Partial Public Class MTADISP
End Class

Partial Public Class MTAECSRT
End Class

Partial Public Class MTAEPMT
End Class

Partial Public Class MTAFADEF
End Class

Partial Public Class MTAFCNCY
End Class

Partial Public Class MTAFCTRN
End Class

Partial Public Class MTAFFT
End Class

Partial Public Class MTAFILE
End Class

Partial Public Class MTAHLIN
End Class

Partial Public Class MTAIR35P
End Class

Partial Public Class MTAIR35S
End Class

Partial Public Class MTAIR35T
End Class

Partial Public Class MTAITRN
End Class

Partial Public Class MTALISTS
End Class

Partial Public Class MTALOOKP
End Class

Partial Public Class MTAMCOD
End Class

Partial Public Class MTAMGRP
End Class

Partial Public Class MTAMSUM
End Class

Partial Public Class MTAMTRN
End Class

Partial Public Class MTAPOHD
End Class

Partial Public Class MTAPRF
End Class

Partial Public Class MTAPROD
End Class

Partial Public Class MTAPROF
End Class

Partial Public Class MTAPROJ
End Class

Partial Public Class MTAPRSUM
End Class

Partial Public Class MTAPRTOP
End Class

Partial Public Class MTAPTRN
End Class

Partial Public Class MTAREC
End Class

Partial Public Class MTARHDR
End Class

Partial Public Class MTARHIS
End Class

Partial Public Class MTARIBD
End Class

Partial Public Class MTARLOG
End Class

Partial Public Class MTARTRN
End Class

Partial Public Class MTARVAT
End Class

Partial Public Class MTASAUD
End Class

Partial Public Class MTASCAT
End Class

Partial Public Class MTASKORD
End Class

Partial Public Class MTATODO
End Class

Partial Public Class MTATRAD
End Class

Partial Public Class MTATRN
End Class

Partial Public Class MTAVAT
End Class

Partial Public Class MTAVATFR
End Class

Partial Public Class MTAVATR
End Class
