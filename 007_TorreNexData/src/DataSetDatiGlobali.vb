Imports Framework.DatiStrutturaBase
Imports Framework.LogicaAccessoDati
Imports Framework.Data

Partial Public Class DataSetDatiGlobali
    Inherits Framework.Data.BaseDataSet


End Class
