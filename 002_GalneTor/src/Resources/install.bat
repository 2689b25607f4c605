@echo off
cd /d "%~dp0"
{0} --install {0} --defaults-file="%~dp0my.ini"
net start {0}
