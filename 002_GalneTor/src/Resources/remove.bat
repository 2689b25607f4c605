@echo off
net stop {0}
sc delete {0}
