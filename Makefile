export LD_LIBRARY_PATH := $(CURDIR)/stubs

stubs/libwinscreen.so: stubs/winscreen.c
	gcc -shared -fPIC -o $@ $< -lX11

test: stubs/libwinscreen.so
	xvfb-run -a dotnet test tests

run: stubs/libwinscreen.so
	dotnet build src
	mono src/bin/Debug/net48/App.exe
