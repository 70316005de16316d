# make test: builds the stand-ins in stubs/, the program and the tests, and runs the tests
# (they open windows: run them where an X display is, Xvfb will do). make run: starts the program.
NUGET_PACKAGES ?= $(HOME)/.nuget/packages
NUNIT = $(NUGET_PACKAGES)/nunit.consolerunner/3.16.3/tools/nunit3-console.exe
EXE = src/bin/Release/net48/WHLLAPI3270VB.exe
MONO = LD_LIBRARY_PATH=$(CURDIR)/stubs MONO_IOMAP=all mono

all: stubs/libkernel32.so stubs/libwhllapi.so
	dotnet build src -c Release

stubs/lib%.so: stubs/%.c
	gcc -shared -fPIC -O2 -Wall -o $@ $< -ldl

test: all
	dotnet build tests -c Release
	# The tests keep their settings apart from the program's
	XDG_DATA_HOME=$(CURDIR)/tests/bin/settings $(MONO) $(NUNIT) tests/bin/Release/net48/WHLLAPI3270VB.Tests.dll --workers=0 --noresult

run: all
	$(MONO) $(EXE)

.PHONY: all test run
