@echo off
rem Update script of the update server stand-in: a Windows batch file, it cannot run under Mono.
