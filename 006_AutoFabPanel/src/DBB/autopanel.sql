-- Schema of autopanel.mdb, the AutoFabPanel database (Access), as SQL for the OleDb stand-in (SQLite).
-- Column order as 006 writes and copies them (ClsDBAct_SaveRC inserts; FrmSetJob copies xcustom_X to scurrent_X with select *).
-- bit columns hold the Access yes/no values (-1 or 1 true, 0 false).

create table scurrent_runitem (
  pname varchar(255),
  runbar bit,
  runpin bit,
  runinnhole bit,
  runtg bit,
  runmao bit,
  runcheckhole bit,
  runsameloc bit,
  runtext bit,
  runlc bit,
  runphensi bit,
  runccd bit,
  runcustomsub bit,
  runexpand bit,
  runprintlogo bit,
  runlinewidth bit,
  runratio bit,
  runcuarea bit,
  runtext2 bit,
  runlayerno bit,
  runcuthole bit,
  runprocess bit,
  runcheckline bit,
  runmaskcolor bit,
  runsilkcolor bit,
  runcustompad1 bit,
  runcustompad2 bit,
  runcustompad3 bit,
  runcustompad4 bit,
  runcustompad5 bit,
  runib bit
);

create table xcustom_runitem (
  pname varchar(255),
  runbar bit,
  runpin bit,
  runinnhole bit,
  runtg bit,
  runmao bit,
  runcheckhole bit,
  runsameloc bit,
  runtext bit,
  runlc bit,
  runphensi bit,
  runccd bit,
  runcustomsub bit,
  runexpand bit,
  runprintlogo bit,
  runlinewidth bit,
  runratio bit,
  runcuarea bit,
  runtext2 bit,
  runlayerno bit,
  runcuthole bit,
  runprocess bit,
  runcheckline bit,
  runmaskcolor bit,
  runsilkcolor bit,
  runcustompad1 bit,
  runcustompad2 bit,
  runcustompad3 bit,
  runcustompad4 bit,
  runcustompad5 bit,
  runib bit
);

create table scurrent_setbed (
  pname varchar(255),
  bedmap bit,
  bedmapin bit,
  bedmapout bit,
  bedinn bit,
  bedinnmode integer,
  bedinnunit integer,
  bedinnmargin double,
  bedinnedge double,
  bedinnaper double,
  bedinnspace double,
  bedinnline bit,
  bedinnlineleng double,
  bedinnoutline bit,
  bedinnoutlineside integer,
  bedinnoutlinedist double,
  bedout integer,
  bedoutunit integer,
  bedoutmargin double,
  bedoutedge double,
  bedmask integer,
  bedmaskunit integer,
  bedmaskmargin double,
  bedmaskedge double,
  bedaddbox bit,
  bedboxdist double,
  bedinnspoke_left integer,
  bedinnspoke_right integer,
  bedinnspoke_up integer,
  bedinnspoke_down integer,
  bedinnspokewidth double,
  bedinnspokestagger bit
);

create table xcustom_setbed (
  pname varchar(255),
  bedmap bit,
  bedmapin bit,
  bedmapout bit,
  bedinn bit,
  bedinnmode integer,
  bedinnunit integer,
  bedinnmargin double,
  bedinnedge double,
  bedinnaper double,
  bedinnspace double,
  bedinnline bit,
  bedinnlineleng double,
  bedinnoutline bit,
  bedinnoutlineside integer,
  bedinnoutlinedist double,
  bedout integer,
  bedoutunit integer,
  bedoutmargin double,
  bedoutedge double,
  bedmask integer,
  bedmaskunit integer,
  bedmaskmargin double,
  bedmaskedge double,
  bedaddbox bit,
  bedboxdist double,
  bedinnspoke_left integer,
  bedinnspoke_right integer,
  bedinnspoke_up integer,
  bedinnspoke_down integer,
  bedinnspokewidth double,
  bedinnspokestagger bit
);

create table scurrent_setpin (
  pname varchar(255),
  pinunit integer,
  pincount integer,
  pinupdown bit,
  pinleftright bit,
  pindistpanel double,
  pindistpin double,
  pinsize double,
  pinphian bit,
  pinphianmode integer,
  pinphiandist double,
  pinmap integer,
  pininnunit integer,
  pininnsize double,
  pininn1 integer,
  pininn2 integer,
  pininn3 integer,
  pininn4 integer,
  pininn5 integer,
  pininn6 integer,
  pininn7 integer,
  pinoutunit integer,
  pinoutsize double,
  pinmaskwindow bit,
  pinout1 integer,
  pinout2 integer,
  pinout3 integer,
  pinout4 integer,
  pinout5 integer,
  pinout6 integer,
  pinout7 integer,
  pinmaskunit integer,
  pinmasksize double,
  pinmask integer,
  pinsilkunit integer,
  pinsilksize double,
  pincountleftdown integer
);

create table xcustom_setpin (
  pname varchar(255),
  pinunit integer,
  pincount integer,
  pinupdown bit,
  pinleftright bit,
  pindistpanel double,
  pindistpin double,
  pinsize double,
  pinphian bit,
  pinphianmode integer,
  pinphiandist double,
  pinmap integer,
  pininnunit integer,
  pininnsize double,
  pininn1 integer,
  pininn2 integer,
  pininn3 integer,
  pininn4 integer,
  pininn5 integer,
  pininn6 integer,
  pininn7 integer,
  pinoutunit integer,
  pinoutsize double,
  pinmaskwindow bit,
  pinout1 integer,
  pinout2 integer,
  pinout3 integer,
  pinout4 integer,
  pinout5 integer,
  pinout6 integer,
  pinout7 integer,
  pinmaskunit integer,
  pinmasksize double,
  pinmask integer,
  pinsilkunit integer,
  pinsilksize double,
  pincountleftdown integer
);

create table scurrent_setinn (
  pname varchar(255),
  innrun bit,
  innunit integer,
  inncreatemode integer,
  innxcount integer,
  innycount integer,
  inndistx double,
  inndisty double,
  inndistpanel double,
  innsize double,
  inngroup integer,
  inngroupdist double,
  outrun bit,
  outunit integer,
  outcreatemode integer,
  outxcount integer,
  outycount integer,
  outdistx double,
  outdisty double,
  outdistpanel double,
  outsize double,
  outgroup integer,
  outgroupdist double
);

create table xcustom_setinn (
  pname varchar(255),
  innrun bit,
  innunit integer,
  inncreatemode integer,
  innxcount integer,
  innycount integer,
  inndistx double,
  inndisty double,
  inndistpanel double,
  innsize double,
  inngroup integer,
  inngroupdist double,
  outrun bit,
  outunit integer,
  outcreatemode integer,
  outxcount integer,
  outycount integer,
  outdistx double,
  outdisty double,
  outdistpanel double,
  outsize double,
  outgroup integer,
  outgroupdist double
);

create table scurrent_settg (
  pname varchar(255),
  tgrun bit,
  tgunit integer,
  tgsize double,
  tgdistpanel double,
  tgside integer,
  tglayer integer,
  tg1 bit,
  tg2 bit,
  tg3 bit,
  tg4 bit,
  tg1_logo text,
  tg2_logo text,
  tg3_logo text,
  tg4_logo text,
  tgformula integer
);

create table xcustom_settg (
  pname varchar(255),
  tgrun bit,
  tgunit integer,
  tgsize double,
  tgdistpanel double,
  tgside integer,
  tglayer integer,
  tg1 bit,
  tg2 bit,
  tg3 bit,
  tg4 bit,
  tg1_logo text,
  tg2_logo text,
  tg3_logo text,
  tg4_logo text,
  tgformula integer
);

create table scurrent_setmao (
  pname varchar(255),
  maorun bit,
  maounit integer,
  maoxcount integer,
  maoycount integer,
  maosize double,
  maox double,
  maoy double,
  maolocmode integer,
  maoname text
);

create table xcustom_setmao (
  pname varchar(255),
  maorun bit,
  maounit integer,
  maoxcount integer,
  maoycount integer,
  maosize double,
  maox double,
  maoy double,
  maolocmode integer,
  maoname text
);

create table scurrent_setfont (
  pname varchar(255),
  trun bit,
  tslit integer,
  toname bit,
  tonamevalue text,
  tdate bit,
  tdatevalue text,
  tdateformat integer,
  tlayerno bit,
  tother bit,
  tothervalue text,
  tmarkside bit,
  tunit integer,
  tsize double,
  tfont integer,
  t1 bit,
  tm1 integer,
  tl1 integer,
  t2 bit,
  tm2 integer,
  tl2 integer,
  t3 bit,
  tm3 integer,
  tl3 integer,
  t4 bit,
  tm4 integer,
  tl4 integer,
  t5 bit,
  tm5 integer,
  tl5 integer
);

create table xcustom_setfont (
  pname varchar(255),
  trun bit,
  tslit integer,
  toname bit,
  tonamevalue text,
  tdate bit,
  tdatevalue text,
  tdateformat integer,
  tlayerno bit,
  tother bit,
  tothervalue text,
  tmarkside bit,
  tunit integer,
  tsize double,
  tfont integer,
  t1 bit,
  tm1 integer,
  tl1 integer,
  t2 bit,
  tm2 integer,
  tl2 integer,
  t3 bit,
  tm3 integer,
  tl3 integer,
  t4 bit,
  tm4 integer,
  tl4 integer,
  t5 bit,
  tm5 integer,
  tl5 integer
);

create table scurrent_setphs (
  pname varchar(255),
  phunit integer,
  phupdown bit,
  phleftright bit,
  phsize double,
  phdistpanel double
);

create table xcustom_setphs (
  pname varchar(255),
  phunit integer,
  phupdown bit,
  phleftright bit,
  phsize double,
  phdistpanel double
);

create table scurrent_setcheckhole (
  pname varchar(255),
  hrun bit,
  hloc integer
);

create table xcustom_setcheckhole (
  pname varchar(255),
  hrun bit,
  hloc integer
);

create table scurrent_setlc (
  pname varchar(255),
  lcunit integer,
  lcx double,
  lcy double,
  lcleng double,
  lcmap bit,
  lcinn bit,
  lcout bit,
  lcmask bit,
  lcsilk bit,
  lcsai bit
);

create table xcustom_setlc (
  pname varchar(255),
  lcunit integer,
  lcx double,
  lcy double,
  lcleng double,
  lcmap bit,
  lcinn bit,
  lcout bit,
  lcmask bit,
  lcsilk bit,
  lcsai bit
);

create table scurrent_setsameloc (
  pname varchar(255),
  sinn bit,
  sout bit,
  smask bit,
  ssilk bit,
  ssai bit,
  inputunit integer,
  donutsize double,
  donutthick double,
  donutdist double
);

create table xcustom_setsameloc (
  pname varchar(255),
  sinn bit,
  sout bit,
  smask bit,
  ssilk bit,
  ssai bit,
  inputunit integer,
  donutsize double,
  donutthick double,
  donutdist double
);

create table scurrent_setib (
  pname varchar(255),
  ibunit integer,
  ibside integer,
  ibcount integer,
  ibsize double
);

create table xcustom_setib (
  pname varchar(255),
  ibunit integer,
  ibside integer,
  ibcount integer,
  ibsize double
);

create table scurrent_mlinewidth (
  pname varchar(255),
  iside integer,
  locunit integer,
  dx double,
  dy double,
  runline_inn bit,
  runring_inn bit,
  linevalue_inn double,
  gapvalue_inn double,
  ringvalue_inn double,
  runline_out bit,
  runring_out bit,
  linevalue_out double,
  gapvalue_out double,
  ringvalue_out double
);

create table xcustom_mlinewidth (
  pname varchar(255),
  iside integer,
  locunit integer,
  dx double,
  dy double,
  runline_inn bit,
  runring_inn bit,
  linevalue_inn double,
  gapvalue_inn double,
  ringvalue_inn double,
  runline_out bit,
  runring_out bit,
  linevalue_out double,
  gapvalue_out double,
  ringvalue_out double
);

create table scurrent_mratio (
  pname varchar(255),
  iside integer,
  locunit integer,
  dx double,
  dy double,
  runmap bit,
  runinn bit,
  runout bit,
  runmask bit,
  runsilk bit,
  runsai bit,
  x_map double,
  y_map double,
  x_inn double,
  y_inn double,
  x_out double,
  y_out double,
  x_mask double,
  y_mask double,
  x_silk double,
  y_silk double,
  x_Sai double,
  y_Sai double
);

create table xcustom_mratio (
  pname varchar(255),
  iside integer,
  locunit integer,
  dx double,
  dy double,
  runmap bit,
  runinn bit,
  runout bit,
  runmask bit,
  runsilk bit,
  runsai bit,
  x_map double,
  y_map double,
  x_inn double,
  y_inn double,
  x_out double,
  y_out double,
  x_mask double,
  y_mask double,
  x_silk double,
  y_silk double,
  x_Sai double,
  y_Sai double
);

create table scurrent_mcuarea (
  pname varchar(255),
  iside integer,
  locunit integer,
  dx double,
  dy double,
  cunit integer,
  cutop double,
  cubot double
);

create table xcustom_mcuarea (
  pname varchar(255),
  iside integer,
  locunit integer,
  dx double,
  dy double,
  cunit integer,
  cutop double,
  cubot double
);

create table scurrent_mtext2 (
  pname varchar(255),
  iside integer,
  locunit integer,
  dx double,
  dy double,
  thigh double,
  tfont integer,
  runmap bit,
  runinn bit,
  runout bit,
  runmask bit,
  runsilk bit,
  runsai bit,
  tmap text,
  tinn text,
  tout text,
  tmask text,
  tsilk text,
  tsai text
);

create table xcustom_mtext2 (
  pname varchar(255),
  iside integer,
  locunit integer,
  dx double,
  dy double,
  thigh double,
  tfont integer,
  runmap bit,
  runinn bit,
  runout bit,
  runmask bit,
  runsilk bit,
  runsai bit,
  tmap text,
  tinn text,
  tout text,
  tmask text,
  tsilk text,
  tsai text
);

create table scurrent_mlayerno (
  pname varchar(255),
  iside integer,
  locunit integer,
  dx double,
  dy double,
  fontsize double,
  chkinn bit,
  chkout bit
);

create table xcustom_mlayerno (
  pname varchar(255),
  iside integer,
  locunit integer,
  dx double,
  dy double,
  fontsize double,
  chkinn bit,
  chkout bit
);

create table scurrent_mcuthole (
  pname varchar(255),
  iside integer,
  locunit integer,
  dx double,
  dy double,
  csize double,
  cunit integer
);

create table xcustom_mcuthole (
  pname varchar(255),
  iside integer,
  locunit integer,
  dx double,
  dy double,
  csize double,
  cunit integer
);

create table scurrent_mprocess (
  pname varchar(255),
  iside integer,
  locunit integer,
  dx double,
  dy double,
  fheight double,
  fhunit integer,
  pshape text,
  runmap bit,
  runinn bit,
  runout bit,
  runmask bit,
  runsilk bit,
  runsai bit
);

create table xcustom_mprocess (
  pname varchar(255),
  iside integer,
  locunit integer,
  dx double,
  dy double,
  fheight double,
  fhunit integer,
  pshape text,
  runmap bit,
  runinn bit,
  runout bit,
  runmask bit,
  runsilk bit,
  runsai bit
);

create table scurrent_mcheckline (
  pname varchar(255),
  iside integer,
  locunit integer,
  dx double,
  dy double,
  lshape text,
  linn bit,
  lout bit
);

create table xcustom_mcheckline (
  pname varchar(255),
  iside integer,
  locunit integer,
  dx double,
  dy double,
  lshape text,
  linn bit,
  lout bit
);

create table scurrent_mmaskcolor (
  pname varchar(255),
  iside integer,
  locunit integer,
  dx double,
  dy double,
  mcolor text,
  mbcolor text
);

create table xcustom_mmaskcolor (
  pname varchar(255),
  iside integer,
  locunit integer,
  dx double,
  dy double,
  mcolor text,
  mbcolor text
);

create table scurrent_msilkcolor (
  pname varchar(255),
  iside integer,
  locunit integer,
  dx double,
  dy double,
  scolor text
);

create table xcustom_msilkcolor (
  pname varchar(255),
  iside integer,
  locunit integer,
  dx double,
  dy double,
  scolor text
);

create table scurrent_mcustompad1 (
  pname varchar(255),
  iside integer,
  locunit integer,
  dx double,
  dy double,
  cpath text,
  cfile text,
  runmap bit,
  runinn bit,
  runout bit,
  runmask bit,
  runsilk bit,
  runsai bit
);

create table xcustom_mcustompad1 (
  pname varchar(255),
  iside integer,
  locunit integer,
  dx double,
  dy double,
  cpath text,
  cfile text,
  runmap bit,
  runinn bit,
  runout bit,
  runmask bit,
  runsilk bit,
  runsai bit
);

create table scurrent_mcustompad2 (
  pname varchar(255),
  iside integer,
  locunit integer,
  dx double,
  dy double,
  cpath text,
  cfile text,
  runmap bit,
  runinn bit,
  runout bit,
  runmask bit,
  runsilk bit,
  runsai bit
);

create table xcustom_mcustompad2 (
  pname varchar(255),
  iside integer,
  locunit integer,
  dx double,
  dy double,
  cpath text,
  cfile text,
  runmap bit,
  runinn bit,
  runout bit,
  runmask bit,
  runsilk bit,
  runsai bit
);

create table scurrent_mcustompad3 (
  pname varchar(255),
  iside integer,
  locunit integer,
  dx double,
  dy double,
  cpath text,
  cfile text,
  runmap bit,
  runinn bit,
  runout bit,
  runmask bit,
  runsilk bit,
  runsai bit
);

create table xcustom_mcustompad3 (
  pname varchar(255),
  iside integer,
  locunit integer,
  dx double,
  dy double,
  cpath text,
  cfile text,
  runmap bit,
  runinn bit,
  runout bit,
  runmask bit,
  runsilk bit,
  runsai bit
);

create table scurrent_mcustompad4 (
  pname varchar(255),
  iside integer,
  locunit integer,
  dx double,
  dy double,
  cpath text,
  cfile text,
  runmap bit,
  runinn bit,
  runout bit,
  runmask bit,
  runsilk bit,
  runsai bit
);

create table xcustom_mcustompad4 (
  pname varchar(255),
  iside integer,
  locunit integer,
  dx double,
  dy double,
  cpath text,
  cfile text,
  runmap bit,
  runinn bit,
  runout bit,
  runmask bit,
  runsilk bit,
  runsai bit
);

create table scurrent_mcustompad5 (
  pname varchar(255),
  iside integer,
  locunit integer,
  dx double,
  dy double,
  cpath text,
  cfile text,
  runmap bit,
  runinn bit,
  runout bit,
  runmask bit,
  runsilk bit,
  runsai bit
);

create table xcustom_mcustompad5 (
  pname varchar(255),
  iside integer,
  locunit integer,
  dx double,
  dy double,
  cpath text,
  cfile text,
  runmap bit,
  runinn bit,
  runout bit,
  runmask bit,
  runsilk bit,
  runsai bit
);

create table actionvalue (
  actionname varchar(255),
  pname varchar(255),
  oname varchar(255),
  layernum integer,
  iunit integer,
  panelx double,
  panely double,
  bedx double,
  bedy double,
  irk integer,
  rundrill bit,
  runmap bit,
  runinn bit,
  runout bit,
  runmask bit,
  runsilk bit,
  runsai bit,
  plw double,
  pdw double,
  prw double,
  puw double
);

create table runrecord (
  rcname varchar(255)
);

create table panelname (
  pname varchar(255)
);

create table custombedsizeformat (
  bname varchar(255),
  bunit integer,
  x1 double,
  y1 double,
  x2 double,
  y2 double,
  x4 double,
  y4 double,
  x6 double,
  y6 double
);

create table currentbedsizeformat (
  bname varchar(255),
  bunit integer,
  x1 double,
  y1 double,
  x2 double,
  y2 double,
  x4 double,
  y4 double,
  x6 double,
  y6 double
);

create table manualitem (
  oname varchar(255),
  linewidth integer,
  ratio integer,
  cuarea integer,
  Text2 integer,
  layerno integer,
  cuthole integer,
  process integer,
  checkline integer,
  maskcolor integer,
  silkcolor integer,
  CustomPad1 integer,
  CustomPad2 integer,
  CustomPad3 integer,
  CustomPad4 integer,
  CustomPad5 integer
);

-- view_setpin: 006 only empties it (Main.vb); a table here.
create table view_setpin (
  pname varchar(255),
  pinunit integer,
  pincount integer,
  pinupdown bit,
  pinleftright bit,
  pindistpanel double,
  pindistpin double,
  pinsize double,
  pinphian bit,
  pinphianmode integer,
  pinphiandist double,
  pinmap integer,
  pininnunit integer,
  pininnsize double,
  pininn1 integer,
  pininn2 integer,
  pininn3 integer,
  pininn4 integer,
  pininn5 integer,
  pininn6 integer,
  pininn7 integer,
  pinoutunit integer,
  pinoutsize double,
  pinmaskwindow bit,
  pinout1 integer,
  pinout2 integer,
  pinout3 integer,
  pinout4 integer,
  pinout5 integer,
  pinout6 integer,
  pinout7 integer,
  pinmaskunit integer,
  pinmasksize double,
  pinmask integer,
  pinsilkunit integer,
  pinsilksize double,
  pincountleftdown integer
);


-- The "default" record (Default in the main dialog reads xcustom_* where pname='default'); lengths in inch (unit 0).
insert into panelname values('default');
insert into xcustom_runitem values('default',-1,-1,0,0,0,0,0,-1,-1,0,0,0,0,0,0,0,0,0,0,0,0,0,0,0,0,0,0,0,0,0);
insert into xcustom_setbed values('default',-1,-1,-1,-1,0,0,0.1,0.05,0.05,0.1,0,0,0,0,0,-1,0,0.1,0.05,0,0,0.1,0.05,0,0,1,1,1,1,0,0);
insert into xcustom_setpin values('default',0,2,-1,0,0.2,1,0.125,0,0,0,0,0,0.15,0,0,0,0,0,0,0,0,0.15,0,0,0,0,0,0,0,0,0,0.15,0,0,0.15,0);
insert into xcustom_setinn values('default',0,0,0,2,2,1,1,0.2,0.125,1,0.2,0,0,0,2,2,1,1,0.2,0.125,1,0.2);
insert into xcustom_settg values('default',0,0,0.125,0.15,0,0,0,0,0,0,'','','','',0);
insert into xcustom_setmao values('default',0,0,2,2,0.125,0.2,0.2,0,'');
insert into xcustom_setfont values('default',-1,0,-1,'-',-1,'',0,-1,0,'',0,0,0.08,0,-1,0,0,0,0,0,0,0,0,0,0,0,0,0,0);
insert into xcustom_setphs values('default',0,0,0,0.125,0.15);
insert into xcustom_setcheckhole values('default',0,0);
insert into xcustom_setlc values('default',0,0.1,0.1,0.5,-1,-1,-1,0,0,0);
insert into xcustom_setsameloc values('default',0,0,0,0,0,0,0.1,0.02,0.2);
insert into xcustom_setib values('default',0,0,2,0.1);
