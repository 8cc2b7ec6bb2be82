' Defines the same seven names and numbers as the CFDI3_3 enum, so zero again matches none.
Namespace CFDI4_0
Public Enum TipoCalculoPartida
    PARTIDA = 1
    IEPS_GASOLINA = 2
    IEPS_GASOLINA_MAGNA = 3
    IEPS_GASOLINA_PREMIUM = 4
    IEPS_GASOLINA_DIESEL = 5
    IEPS_TABACO = 6
    FACT_GLOBAL = 7
End Enum
End Namespace
