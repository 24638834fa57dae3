Placeholder for install.bat, served by the update server stand-in.
