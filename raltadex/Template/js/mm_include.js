// mm_include.js: the functions that the published pages (index.html) and the RealMedia URL
// events of the video call. LocalSiteMap copies this file into js\ of every published site.

// Returns the element named n: by id, else IE4's document.all, else a Netscape 4 layer.
function MM_findObj(n) {
  if (document.getElementById) return document.getElementById(n);
  if (document.all) return document.all[n];
  if (document.layers) return document.layers[n];
  return null;
}

// Takes triples (layer name, '', 'show' or 'hide') and shows or hides each layer,
// e.g. MM_showHideLayers('Image1','','show','Text1','','hide').
function MM_showHideLayers() {
  var i, obj, v, args = MM_showHideLayers.arguments;
  for (i = 0; i + 2 < args.length; i += 3) {
    obj = MM_findObj(args[i]);
    if (obj) {
      v = args[i + 2];
      if (obj.style) {
        obj = obj.style;
        v = (v == 'show') ? 'visible' : (v == 'hide') ? 'hidden' : v;
      }
      obj.visibility = v;
    }
  }
}

// A group of events comes as one call MM_0(a|b|...), where a, b are calls such as
// MM_showHideLayers(...): the browser runs each of them while it works out the argument, so
// nothing is left to do here.
function MM_0() {
}

// Moves the pointer layer to x, y pixels from the top left corner of the image layer and shows
// it. The RealOne page has its own "_pointer" layer; the browser page gets one here.
function MM_PointImage(layer, x, y) {
  var l = MM_findObj(layer), p = MM_findObj('_pointer');
  if (!l || !l.style) return;
  if (!p) {
    p = document.createElement('div');
    p.id = '_pointer';
    p.style.cssText = 'position: absolute; width: 6px; height: 6px; z-index: 1; background-color: #ffffff; opacity: 0.5';
    p.innerHTML = '+';
    document.body.appendChild(p);
  }
  p.style.left = (l.offsetLeft + x) + 'px';
  p.style.top = (l.offsetTop + y) + 'px';
  p.style.visibility = 'visible';
}

// Highlights the span (id span, set by the hilight dialog) in the page of the frame named
// iframe; the span highlighted before goes back to normal.
var MM_hilighted = null;
function MM_HilightText(span, iframe) {
  var s = null;
  try {
    var d = window.frames[iframe].document;
    s = d.getElementById ? d.getElementById(span) : d.all[span];
  } catch (e) {
    return; // no such frame, or a page the browser keeps from this one
  }
  if (!s) return;
  if (MM_hilighted) MM_hilighted.style.backgroundColor = '';
  s.style.backgroundColor = 'yellow';
  MM_hilighted = s;
}

// The RealOne page calls one of these at the end of its body: PlayRelVideo with the clip's file
// name in video\ beside the page, PlayAbsVideo with the clip's full address on the broadcast
// server. Either writes the player there.
function PlayRelVideo(file) {
  PlayAbsVideo('video/' + file);
}

function PlayAbsVideo(url) {
  document.write('<embed src="' + url + '" type="audio/x-pn-realaudio-plugin" controls="All" console="video" autostart="true" width="320" height="300"></embed>');
}
