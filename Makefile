# make test: builds both programs, the coredll stand-in and the tests, and runs all tests.
# make timer / make gprswlan: starts a program with the stand-in. Without a display, both the
# Timer and the tests get a 240x320 Xvfb screen like the device's; the Timer also gets a window
# manager on it that gives each form the whole screen, as the device's shell does.
export LD_LIBRARY_PATH := $(CURDIR)/stubs/coredll
export MONO_IOMAP := all
export COREDLL_REGISTRY ?= $(CURDIR)/registry.reg
NUNIT := mono $(or $(NUGET_PACKAGES),$(HOME)/.nuget/packages)/nunit.consolerunner/3.16.3/tools/nunit3-console.exe --noresult
SCREEN = if [ -z "$$DISPLAY" ]; then Xvfb :99 -screen 0 240x320x24 & X=$$!; trap "kill $$X" EXIT; export DISPLAY=:99; sleep 2; $(1) fi
WM := matchbox-window-manager -use_titlebar no & trap "kill $$! $$X" EXIT; sleep 1;

.PHONY: stub build test timer gprswlan

stub:
	cc -shared -fPIC -o stubs/coredll/libcoredll.so stubs/coredll/coredll.c
	ln -sf libcoredll.so stubs/coredll/libCoredll.so

build: stub
	dotnet build 001_Timer/tests
	dotnet build 002_gprswlan/tests

test: build
	$(SCREEN); $(NUNIT) 001_Timer/tests/bin/Debug/net48/TimerTests.dll && $(NUNIT) 002_gprswlan/tests/bin/Debug/net48/gprswlanTests.dll

timer: stub
	dotnet build 001_Timer/src
	grep -qs 'WeltaDor.Timer.Settings]' $(COREDLL_REGISTRY) || cat 001_Timer/src/Timer.reg >> $(COREDLL_REGISTRY)
	$(call SCREEN,$(WM)); mono 001_Timer/src/bin/Debug/net48/Timer.exe

gprswlan: stub
	dotnet build 002_gprswlan/src
	mono 002_gprswlan/src/bin/Debug/net48/gprswlan.exe
