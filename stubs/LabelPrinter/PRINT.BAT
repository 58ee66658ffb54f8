#!/bin/sh
# Stand-in for the TSPL label printer that eDISV3 drives through C:\PRINT\PRINT.BAT (a device): it
# prints nothing and appends each label's text, C:\PRINT\CODE.TXT, to the spool C:\PRINT\LABELS.TXT.
# Under Mono the code's paths resolve thus: MONO_IOMAP=all writes C:\PRINT\CODE.TXT as C:/PRINT/CODE.TXT
# under the program's working folder, and Process.Start runs C:\PRINT\PRINT.BAT as /PRINT/PRINT.BAT in
# that folder. build.sh puts this file at /PRINT/PRINT.BAT and makes C:/PRINT in the output folders.
cat C:/PRINT/CODE.TXT >> C:/PRINT/LABELS.TXT
