# Builds with the dotnet SDK for net48 and runs under Mono; WinForms needs a display, so
# xvfb-run gives one where there is none.
XRUN = $(if $(DISPLAY),,xvfb-run -a -s "-screen 0 1280x900x24")

.PHONY: build test run

build:
	dotnet build tests/LanveVo.Tests.vbproj

test: build
	$(XRUN) dotnet test tests/LanveVo.Tests.vbproj --no-build

run: build
	FONTCONFIG_FILE=$(CURDIR)/stubs/fonts.conf $(XRUN) mono src/bin/Debug/net48/LanveVo.exe
