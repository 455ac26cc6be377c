# make test: builds the program, its stand-ins and the tests, then runs the tests under Xvfb.
# make start: starts the program on a copy of data/ (journal/, made on the first start).
OUT = src/bin/Release/net48
TESTS = tests/bin/Release/net48
RUNNER = $(or $(NUGET_PACKAGES),$(HOME)/.nuget/packages)/xunit.runner.console/2.9.3/tools/net48/xunit.console.exe
JOURNAL = journal
export MONO_IOMAP = all
# Without a display, run under a virtual one, with a window manager for the window states.
X = $(if $(DISPLAY),sh -c,xvfb-run -a -s "-screen 0 1280x1024x24" sh -c)
WM = $(if $(DISPLAY),,openbox >/dev/null 2>&1 &)

build:
	dotnet build -c Release -v q -clp:ErrorsOnly tests/Tests.vbproj
	for dir in $(OUT) $(TESTS); do \
		gcc -shared -fPIC -O2 -o $$dir/libuser32.so stubs/user32.c && \
		gcc -shared -fPIC -O2 -o $$dir/libslashes.so stubs/slashes.c -ldl || exit 1; \
	done

test: build
	cd $(TESTS) && LD_PRELOAD=$(CURDIR)/$(TESTS)/libslashes.so $(X) "$(WM) mono --debug $(RUNNER) Tests.exe -parallel none -noshadow"

start: build
	[ -d $(JOURNAL) ] || cp -r data $(JOURNAL)
	cd $(JOURNAL) && LD_PRELOAD=$(CURDIR)/$(OUT)/libslashes.so $(X) "$(WM) mono $(CURDIR)/$(OUT)/LiquidDreamII.exe"

.PHONY: build test start
