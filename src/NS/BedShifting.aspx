This file marks the precompiled page at ~/NS/BedShifting.aspx; its markup is built into bin/App.dll from BedShifting.aspx.html.
