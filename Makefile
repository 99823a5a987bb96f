# Builds with the dotnet SDK for net48 and runs under Mono; WinForms needs a display, so
# xvfb-run gives one where there is none. On this machine the serial port is one end of a socat
# pair of pseudo-terminals (a /dev/ttyUSB* link, so SerialPort.GetPortNames lists it), opened
# with stubs/ptyserial.c preloaded; the board, or the tests playing it, use the other end.
XRUN = $(if $(DISPLAY),,xvfb-run -a -s "-screen 0 1280x900x24")
PRELOAD = $(CURDIR)/stubs/bin/ptyserial.so
# $(call PAIR,program's end,board's end): makes the pair for the rest of the recipe's shell.
PAIR = rm -f $(1) $(2); socat pty,raw,echo=0,link=$(1) pty,raw,echo=0,link=$(2) & pids=$$!; \
	trap 'kill $$pids' EXIT; while [ ! -e $(1) ] || [ ! -e $(2) ]; do sleep 0.1; done;

.PHONY: build test run

build:
	dotnet build tests/LanveVo.Tests.vbproj
	dotnet build stubs/board/Board.vbproj
	mkdir -p stubs/bin && gcc -shared -fPIC -O2 -o stubs/bin/ptyserial.so stubs/ptyserial.c -ldl

test: build
	$(call PAIR,/dev/ttyUSB91,/tmp/lanvevo-test-board) \
	LANVEVO_PORT=/dev/ttyUSB91 LANVEVO_BOARD=/tmp/lanvevo-test-board \
	$(XRUN) env LD_PRELOAD=$(PRELOAD) dotnet test tests/LanveVo.Tests.vbproj --no-build

run: build
	$(call PAIR,/dev/ttyUSB90,/tmp/lanvevo-board) \
	mono stubs/board/bin/Debug/net48/Board.exe /tmp/lanvevo-board & pids="$$pids $$!"; \
	FONTCONFIG_FILE=$(CURDIR)/stubs/fonts.conf \
	$(XRUN) env LD_PRELOAD=$(PRELOAD) mono stubs/start/bin/Debug/net48/LanveVoStart.exe
