rem Stand-in for the user's AltairAllTelnet.bat: the emulator on the alltelnet command file
altairz80 alltelnet
