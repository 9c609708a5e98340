' Names audio sources for shortcuts. Values step by 10, from SystemMicrophone at 0 to BusG at 90.
Namespace calneRel
Public Enum ShortcutVoiceSource
    SystemMicrophone = 0
    Master = 10
    Headphones = 20
    BusA = 30
    BusB = 40
    BusC = 50
    BusD = 60
    BusE = 70
    BusF = 80
    BusG = 90
End Enum
End Namespace
