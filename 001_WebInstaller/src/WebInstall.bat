@echo off
rem Puts a start-up entry for the login program (WEB.exe in this folder) into the user's Startup folder.
echo start "" "%~dp0WEB.exe" > "%APPDATA%\Microsoft\Windows\Start Menu\Programs\Startup\WEBNinsho.bat"
